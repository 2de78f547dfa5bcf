' Fills two grids from the current user's NF-e import staging tables and sets their header
' alignment. It reads filial and company settings that pre-fill the default almoxarifado and turn
' the lote and almoxarifado controls on or off. It also turns import declaration (DI) data from
' NF-e XML into SQL INSERT text. The two XML subs fill a DeclaracaoImportacao ByRef while a reader
' walks the elements, and the two query builders then turn that object into INSERT statements
' keyed by item code and Codigo_Usuario. Key handlers route the configured keys to table info,
' Importar_XML or closing, and the toolbar buttons send those same keys through SendKeys.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO.Compression
Imports System.Math
Imports System.Xml
Imports Mivorio.Empresarial.TalsaRo

Partial Public Class frm_Importar_NFe_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each image is taken by fixed index from the shared list on frm_Principal; an index the list
    ''' lacks throws, and the Catch then reports it, so any later assignments are skipped.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Importar.Image = frm_Principal.img_Menus.Images.Item(20)
            Me.btn_Download_NFE.Image = frm_Principal.img_Menus.Images.Item(147)
            Me.btn_Manifestar_NFE.Image = frm_Principal.img_Menus.Images.Item(148)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Refreshes dgv_Pesquisa through the form-level Ds_Pesquisa and Bs_Pesquisa with the current
    ''' user's TMP_NFE_IMPORTAR rows, highest document number first.
    ''' </summary>
    Private Sub Carrega_Grid()

        Try

            ' Codigo_Usuario is joined into the SQL without quotes, so it must be numeric for the
            ' statement to be valid.
            Dim strFiltroCliente As String = "(CD_USUARIO = " & Codigo_Usuario & ")"
            Dim strCmd As String = "SELECT * FROM DBO.TMP_NFE_IMPORTAR WHERE (" & strFiltroCliente & ") ORDER BY NR_DOCUMENTO DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Call Loading_Inicia(False)

            ' Clearing the shared DataSet before the refill keeps rows from an earlier call from
            ' piling up in the grid.
            Ds_Pesquisa.Clear()
            Call Set_Data_Pesquisa(strCmd, Ds_Pesquisa, "TMP_NFE_IMPORTAR", 0)

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' Tables() looks up the table name that Set_Data_Pesquisa filled; if that table is
            ' absent, this line throws and the Catch reports it.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_NFE_IMPORTAR").TableName

            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' For an Integer, Nothing compares as 0, so the message appears only when the grid has
            ' no rows.
            If dgv_Pesquisa.RowCount = Nothing Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Call Loading_Fim(False)
            Bs_Pesquisa.MoveFirst()

            strFiltroCliente = String.Empty : strCmd = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Works like Carrega_Grid but for item rows in TMP_NFE_IMPORTAR_ITENS, ordered by CD_ID
    ''' descending, and binds them to dgv_Produtos.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim strFiltroCliente As String = ""
            strFiltroCliente = "(CD_USUARIO = " & Codigo_Usuario & ")"
            Dim strCmd As String = "SELECT * FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE (" & strFiltroCliente & ") ORDER BY CD_ID DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Call Loading_Inicia(False)

            ' These locals shadow the form-level Ds_Pesquisa and Bs_Pesquisa, so the header grid's
            ' binding is left alone and this item binding lives only through the grid's
            ' DataSource.
            Dim Ds_Pesquisa As New DataSet
            Dim Bs_Pesquisa As New BindingSource
            Ds_Pesquisa.Clear()
            Call Set_Data_Pesquisa(strCmd, Ds_Pesquisa, "TMP_NFE_IMPORTAR_ITENS", 0)
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_NFE_IMPORTAR_ITENS").TableName

            dgv_Produtos.DataSource = Bs_Pesquisa

            If dgv_Produtos.RowCount = Nothing Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Produtos.Focus()
            End If

            Call Loading_Fim(False)
            Bs_Pesquisa.MoveFirst()

            strFiltroCliente = String.Empty : strCmd = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each column is found by name in both grids, so the grids must already have these columns; a
    ''' missing one makes the lookup fail, and the lines after it are skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Pesquisa.Columns.Item("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns.Item("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("DS_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns.Item("NR_CHAVE_NFE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns.Item("NR_ITENS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns.Item("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Produtos.Columns.Item("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns.Item("CD_MATERIAL_VINCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns.Item("CD_CME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns.Item("DS_CFOP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns.Item("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns.Item("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos.Columns.Item("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos.Columns.Item("VL_TOTAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, setting a DataSource later does not add columns beyond
            ' the ones that are already defined.
            dgv_Produtos.AutoGenerateColumns = False
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Pre-fills the default almoxarifado code and description for the current filial and company.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Call Application.DoEvents()

            Dim Rst_Resultado As New ADODB.Recordset
            Dim StrSql As String = ""
            With Rst_Resultado
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count instead of -1,
                ' which the check below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            StrSql = "SELECT CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO " & _
                     "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " & _
                     "WHERE CD_FILIAL = " & Codigo_Filial & " AND " & _
                           "CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Resultado, StrSql)
            StrSql = ""

            ' Nothing compares as 0 here, so the fields are read only when at least one row came
            ' back.
            If Rst_Resultado.RecordCount > Nothing Then
                ' A NULL or non-numeric default code leaves the almoxarifado text box and label as
                ' they were.
                If IsNumeric(Rst_Resultado.Fields("CD_ALMOXARIFADO_PADRAO").Value) = True Then
                    txt_Almoxarifado.Text = Rst_Resultado.Fields("CD_ALMOXARIFADO_PADRAO").Value
                    lbl_Almoxarifado.Text = Rst_Resultado.Fields("DS_ALMOXARIFADO_PADRAO").Value
                End If
            End If

            Rst_Resultado.Close()

            Rst_Resultado = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Uses the current company's flags to decide which lote and almoxarifado controls can be used.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Call Application.DoEvents()

            Dim Rst_Resultado As New ADODB.Recordset
            With Rst_Resultado
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim StrSql As String = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO, " & _
                                   "X_NATUREZA_ESTOQUE_USUARIO " & _
                                   "FROM DBO.TBL_EMPRESAS " & _
                                   "WHERE CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Resultado, StrSql)
            StrSql = ""

            ' The lote controls are only ever disabled here, never enabled, so when the flag is
            ' True they keep whatever state they already had. The first row is read directly.
            If Rst_Resultado.Fields("X_USA_CONTROLE_LOTES").Value = False Then
                lkb_Lote.Enabled = False
                txt_Lote.Enabled = False
                lbl_Lote.Enabled = False
                btn_Lote.Enabled = False
            End If

            ' The almoxarifado controls are enabled only when the company uses almoxarifado
            ' control and X_Permitir_Usuario_Almoxarifado is True; the other cases disable all
            ' four.
            If Rst_Resultado.Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then

                If X_Permitir_Usuario_Almoxarifado = True Then
                    txt_Almoxarifado.Enabled = True
                    lbl_Almoxarifado.Enabled = True
                    btn_Almoxarifado.Enabled = True
                    lab_Almoxarifado.Enabled = True
                Else
                    txt_Almoxarifado.Enabled = False
                    lbl_Almoxarifado.Enabled = False
                    btn_Almoxarifado.Enabled = False
                    lab_Almoxarifado.Enabled = False
                End If

            Else
                txt_Almoxarifado.Enabled = False
                lbl_Almoxarifado.Enabled = False
                btn_Almoxarifado.Enabled = False
                lab_Almoxarifado.Enabled = False
            End If

            Rst_Resultado.Close()

            Rst_Resultado = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the INSERT for one DI row of an item. An adquirente/encomendante entity is looked up
    ''' only when the intermediate type is Encomenda or ContaOrdem. codigoItem fills both CD_ITEM_NF
    ''' and CD_ITEM.
    ''' </summary>
    Private Function GetQueryInsertDeclaracaoImportacaoItens(ByVal declaracao As DeclaracaoImportacao,
                                                             ByVal codigoItem As Int64) As String

        Dim codigoEntidadeAdquirenteEncomendante As Int64 = 0

        ' These are nullable comparisons, and the "= True" tests below are False both for False
        ' and for Nothing.
        Dim adquirenteEncomendanteTerceiro As Boolean? = declaracao.TipoIntermedio = TipoIntermedio.Encomenda
        Dim adquirenteEncomendantePropriaContaOrdem As Boolean? = declaracao.TipoIntermedio = TipoIntermedio.ContaOrdem


        If adquirenteEncomendanteTerceiro = True OrElse adquirenteEncomendantePropriaContaOrdem = True Then

            ' The CNPJ is formatted first so that it matches the stored NR_CPFCNPJ text. Only
            ' active entities (X_ATIVO = 1) count.
            Dim cnpjAdquirenteEncomendante As String = Funcoes.Formata_CNPJ_CPF(Me, declaracao.CNPJ)
            codigoEntidadeAdquirenteEncomendante = retornarValorConsulta(Of Long)(
                                                   String.Format("SELECT CD_ENTIDADE FROM TBL_ENTIDADES WITH (NOLOCK) WHERE X_ATIVO = 1 AND NR_CPFCNPJ = '{0}'", Replace(cnpjAdquirenteEncomendante, "'", "''")), 0, False)

            ' A result of 0 means no active entity was found. The formatted CNPJ is then kept in
            ' _CNPJAdquirenteEncomendanteNaoCadastrado, and the column is written as NULL.
            If codigoEntidadeAdquirenteEncomendante = 0 Then
                Me._CNPJAdquirenteEncomendanteNaoCadastrado = cnpjAdquirenteEncomendante
            End If
        End If

        Const SCRIPT_INSERT_ITEM_DI As String =
            "INSERT INTO DBO.TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO (CD_ITEM_NF, CD_ITEM, CD_USUARIO, NR_DOCUMENTO_DI, DT_REGISTRO_DI, DS_LOCAL_DESEMBARACO, DS_UF_DESEMBARACO, DT_DESEMBARACO, CD_EXPORTADOR, NR_TIPO_TRANSPORTE_INTERNACIONAL, NR_TIPO_INTERMEDIO, VL_ADIC_FRETE_RENOV_MARINHA, CD_ADQUIRENTE_ENCOMENDANTE)
               VALUES ({0}, {1}, {2}, '{3}', '{4}', '{5}', '{6}', '{7}', '{8}', {9}, {10}, {11}, {12})"

        ' Text values have their single quotes doubled, and the dates arrive as the yyMMdd strings
        ' from GetDeclaracaoImportacao. The enums are written as integers. A missing vAFRMM
        ' becomes 0, and a present one is written as an invariant decimal, so "12.5" is written as
        ' 12.5 with a dot. An entity code of 0 puts the unquoted word NULL into slot {12}.
        Dim script As String =
            String.Format(SCRIPT_INSERT_ITEM_DI,
                          codigoItem,
                          codigoItem,
                          Variaveis.Codigo_Usuario,
                          Replace(declaracao.NumeroDocumento, "'", "''"),
                          declaracao.DataRegistro,
                          Replace(declaracao.LocalDesembaraco, "'", "''"),
                          Replace(declaracao.UfDesembaraco, "'", "''"),
                          declaracao.DataDesembaraco,
                          Replace(declaracao.CodigoExportador, "'", "''"),
                          Int32.Parse(CInt(declaracao.TipoTransporteInternacional)),
                          Int32.Parse(CInt(declaracao.TipoIntermedio)),
                          If(declaracao.ValorAdicionalFreteRenovacaoMarinhaMercante Is Nothing, "0",
                             Convert.ToDecimal(declaracao.ValorAdicionalFreteRenovacaoMarinhaMercante, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)),
                          IIf(codigoEntidadeAdquirenteEncomendante > 0, codigoEntidadeAdquirenteEncomendante.ToString(), "NULL")
                          )

        Return script

    End Function

    ''' <summary>
    ''' Builds the INSERT for one DI adição of an item, again using codigoItem for both item
    ''' columns.
    ''' </summary>
    Private Function GetQueryInsertAdicaoDeclaracaoImportacao(ByVal declaracao As DeclaracaoImportacao,
                                                              ByVal codigoItem As Int64) As String

        Const SCRIPT_INSERT_ITEM_DI_ADICAO As String =
            "INSERT INTO DBO.TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO_ADICOES (CD_ITEM_NF, CD_ITEM, CD_USUARIO, NR_ADICAO, NR_ADICAO_SEQUENCIAL, CD_FABRICANTE)
               VALUES ({0}, {1}, {2}, {3}, {4}, '{5}')"
        ' The adição number and sequence are converted to Int64 with the invariant culture, so
        ' "001" becomes 1, Nothing becomes 0, and non-numeric text throws FormatException. The
        ' fabricante code has its quotes doubled.
        Dim script =
            String.Format(SCRIPT_INSERT_ITEM_DI_ADICAO, codigoItem, codigoItem, Variaveis.Codigo_Usuario, Convert.ToInt64(declaracao.NumeroAdicao, CultureInfo.InvariantCulture), Convert.ToInt64(declaracao.NumeroSequencialAdicao, CultureInfo.InvariantCulture), Replace(declaracao.CodigoFabricante, "'", "''"))

        Return script

    End Function

    ''' <summary>
    ''' Meant to be called at each reader position. Each If tests the reader's current element name,
    ''' and ReadElementString moves past the element it reads. So when matching tags follow one
    ''' another in this order, several are taken in one call; for example, nDI directly followed by
    ''' dDI fills both.
    ''' </summary>
    Private Sub GetDeclaracaoImportacao(ByVal reader As XmlTextReader, ByRef declaracao As DeclaracaoImportacao)

        If reader.Name.Equals("nDI") Then
            declaracao.NumeroDocumento = reader.ReadElementString("nDI")
        End If

        If reader.Name.Equals("dDI") Then
            ' CDate parses the text with the current culture, and the result is stored as
            ' two-digit year, month and day text for the INSERT builder.
            declaracao.DataRegistro = Format(CDate(reader.ReadElementString("dDI")), "yyMMdd")
        End If

        If reader.Name.Equals("xLocDesemb") Then
            declaracao.LocalDesembaraco = reader.ReadElementString("xLocDesemb")
        End If

        If reader.Name.Equals("UFDesemb") Then
            declaracao.UfDesembaraco = reader.ReadElementString("UFDesemb")
        End If

        If reader.Name.Equals("dDesemb") Then
            declaracao.DataDesembaraco = Format(CDate(reader.ReadElementString("dDesemb")), "yyMMdd")
        End If

        If reader.Name.Equals("tpViaTransp") Then
            ' Non-numeric text throws on Int32.Parse. Any integer passes the enum cast, even one
            ' the enum does not name.
            declaracao.TipoTransporteInternacional = CType(Int32.Parse(reader.ReadElementString("tpViaTransp")), TipoTransporteInternacional)
        End If

        If reader.Name.Equals("vAFRMM") Then
            ' vAFRMM is kept as raw text; GetQueryInsertDeclaracaoImportacao converts it to a
            ' decimal later.
            declaracao.ValorAdicionalFreteRenovacaoMarinhaMercante = reader.ReadElementString("vAFRMM")
        End If

        If reader.Name.Equals("tpIntermedio") Then
            declaracao.TipoIntermedio = CType(Int32.Parse(reader.ReadElementString("tpIntermedio")), TipoIntermedio)
        End If

        ' The match uses the element name alone, so whichever CNPJ element the reader is on when
        ' this runs is stored as the DI's CNPJ.
        If reader.Name.Equals("CNPJ") Then
            declaracao.CNPJ = reader.ReadElementString("CNPJ")
        End If

        If reader.Name.Equals("cExportador") Then
            declaracao.CodigoExportador = reader.ReadElementString("cExportador")
        End If

    End Sub

    ''' <summary>
    ''' Uses the same scan as GetDeclaracaoImportacao, but for the adição fields that
    ''' GetQueryInsertAdicaoDeclaracaoImportacao reads.
    ''' </summary>
    Private Sub GetDeclaracaoImportacaoAdicoes(ByVal reader As XmlTextReader, ByRef declaracao As DeclaracaoImportacao)
        If reader.Name.Equals("nAdicao") Then
            declaracao.NumeroAdicao = reader.ReadElementString("nAdicao")
        End If

        If reader.Name.Equals("nSeqAdic") Then
            declaracao.NumeroSequencialAdicao = reader.ReadElementString("nSeqAdic")
        End If

        If reader.Name.Equals("cFabricante") Then
            declaracao.CodigoFabricante = reader.ReadElementString("cFabricante")
        End If
    End Sub

    ''' <summary>
    ''' Libera_Form(Me) runs on every close, whether it comes from the Sair key, the Sair button or
    ''' the window itself.
    ''' </summary>
    Private Sub frm_Outras_Notas_Importar_NFe_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only acts when Shift is not held. The InfoTab key shows info for both staging tables and
    ''' leaves at once. The Pesquisar key runs Importar_XML, and the Sair key closes the form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Importar_NFe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                ' Handled stays False, so the key is not marked as consumed.
                e.Handled = False

                Call Informacao_Tabelas(Me, "TMP_NFE_IMPORTAR, TMP_NFE_IMPORTAR_ITENS", "")
                Exit Sub

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Call Importar_XML()
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Outras_Notas_Importar_NFe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Hands each key press to Enter_Tab together with the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The button sends the configured help key by name in braces, which is the SendKeys form for
    ''' named keys, so a click and a key press share the same handling.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            ' Sends the InfoTab key so that frm_Outras_Notas_Importar_NFe_KeyDown shows the table
            ' info, just as the key itself would.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            ' Sends the Sair key instead of calling Close, so closing through the button takes the
            ' same KeyDown path as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
