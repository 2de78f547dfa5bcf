' A cargo detail form for building cargo loads. On load it reads user, system, order and billing
' settings into shared flags. When the shared frm_Nome is "frm_Montagem_Cargas_Editar_Carga", it
' also copies the selected row of frm_Montagem_Cargas.dgv_Pesquisa into its fields and shows the
' cargo grid. The entity, vehicle and route fields share one pattern: focus helpers, keystroke
' filtering, a search key that opens a lookup form, and a Validating handler that looks up the
' typed code through an ADODB Recordset on CnBanco. frm_Nome is also written by the search buttons
' before a lookup form opens. Get_Transportador_Veiculos turns the vehicle code into the shared
' Cod_Transportador.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaving is done by simulating a keystroke: the key description for Cd_Sair is wrapped in
    ''' braces, the SendKeys syntax for a named key, so exiting takes the same path as pressing that
    ''' key.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            ' Errors go to Trata_Erros with the message and the name of the running handler, taken
            ' by reflection, so each handler reports where it failed and nothing is rethrown; the
            ' handlers below repeat this pattern.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The setup helpers run before any settings are read, and Formata_Campos runs once here and
    ''' again at the end of the edit branch, after the fields and grid are filled.
    ''' </summary>
    Private Sub frm_Montagem_Cargas_Detalhamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Ds_Configuracoes_Usuario As New DataSet
        Dim Ds_Configuracoes_Padrao_Sistema As New DataSet
        Dim Ds_Configuracoes_Pedidos As New DataSet
        Dim Ds_Configuracoes_Faturamento As New DataSet

        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            ' Dicas 
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            ' Cria Text Box Foco
            Cria_TxtFoco(Me)

            Alinha_Header()
            Formata_Campos()

            ' Each settings dataset is read only from the first row of its first table; when a
            ' query returns no table or no rows, the matching flag keeps whatever value it already
            ' held.
            Ds_Configuracoes_Usuario = Get_Configuracoes_Usuario()
            If Ds_Configuracoes_Usuario.Tables.Count > 0 Then
                If Ds_Configuracoes_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Exibir_Pendecia_Financeira_Usuario = Ds_Configuracoes_Usuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString()
                End If
            End If

            Ds_Configuracoes_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()

            If Ds_Configuracoes_Padrao_Sistema.Tables.Count > 0 Then
                If Ds_Configuracoes_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                    Try
                        ' Both assignments share this inner Try. X_VALIDAR_CLIENTES_FILIAL is read
                        ' first, so a failure on the filter index leaves it set and loading
                        ' carries on.
                        validarFiliaisCarteiraPagamento = Ds_Configuracoes_Padrao_Sistema.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL")
                        ' The column value is passed as text to SelectedIndex and converted to an
                        ' integer by VB's implicit conversion; a value outside the combo's item
                        ' range, or one that is not a number, throws and lands in the empty Catch
                        ' below.
                        cmb_Filtrar_Dados.SelectedIndex = Ds_Configuracoes_Padrao_Sistema.Tables(0).Rows(0)("NR_FILTRO_PADRAO_MONTAGEM_CARGA").ToString()
                    Catch ex As Exception
                    End Try
                End If
            End If

            Ds_Configuracoes_Pedidos = Get_Configuracoes_Pedidos()
            If Ds_Configuracoes_Pedidos.Tables.Count > 0 Then
                If Ds_Configuracoes_Pedidos.Tables(0).Rows.Count > 0 Then
                    ' X_Atualiza_Transportador_Carga_Pedido gates Get_Transportador_Veiculos
                    ' further down; while it is off, that method leaves Cod_Transportador empty.
                    X_Atualiza_Veiculo_Carga_Pedido = Ds_Configuracoes_Pedidos.Tables(0).Rows(0)("X_ATUALIZA_VEICULO_MONTAGEM_CARGA").ToString()
                    X_Atualiza_Transportador_Carga_Pedido = Ds_Configuracoes_Pedidos.Tables(0).Rows(0)("X_ATUALIZA_TRANSPORTADOR_MONTAGEM_CARGA").ToString()
                End If
            End If

            Ds_Configuracoes_Faturamento = Get_Configuracoes_Faturamento()
            If Ds_Configuracoes_Faturamento.Tables.Count > 0 Then
                If Ds_Configuracoes_Faturamento.Tables(0).Rows.Count > 0 Then
                    X_Veiculo_Obrigatorio = Ds_Configuracoes_Faturamento.Tables(0).Rows(0)("X_OBRIGATORIO_VEICULO_MONTAGEM_CARGA").ToString()
                    X_Validar_Pendencia_Financeira = Ds_Configuracoes_Faturamento.Tables(0).Rows(0)("X_VALIDAR_PENDENCIA_FINANCEIRA_MONTAGEM_CARGA").ToString()
                End If
            End If

            ' Only the exact text "frm_Montagem_Cargas_Editar_Carga" fills the form from an
            ' existing cargo; every other value of frm_Nome clears the cargo code label and hides
            ' the cargo grid and totals panel.
            Select Case frm_Nome
                Case "frm_Montagem_Cargas_Editar_Carga"
                    ' Edit mode reads the row currently selected in
                    ' frm_Montagem_Cargas.dgv_Pesquisa, so that grid must have a current row. The
                    ' route and emission date cells are copied with no check, so they must hold
                    ' values, or the assignment throws and the outer Catch ends the fill.
                    txt_Rota.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_ROTA").Value
                    lbl_Rota.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_ROTA").Value
                    txt_DtEmissao.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value

                    ' Code cells are copied only when numeric and description cells only when not
                    ' DBNull, so a missing vehicle, responsible, helper or checker leaves that
                    ' text box or label as it was.
                    If IsNumeric(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_VEICULO").Value) Then
                        txt_Veiculo.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_VEICULO").Value
                    End If
                    If Not IsDBNull(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_VEICULO").Value) Then
                        lbl_Veiculo.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_VEICULO").Value
                    End If
                    If IsNumeric(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_RESPONSAVEL").Value) Then
                        txt_Responsavel.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_RESPONSAVEL").Value
                    End If
                    If Not IsDBNull(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_RESPONSAVEL").Value) Then
                        lbl_Responsavel.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_RESPONSAVEL").Value
                    End If
                    If IsNumeric(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_AJUDANTE_UM").Value) Then
                        txt_Ajudante_Um.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_AJUDANTE_UM").Value
                    End If
                    If Not IsDBNull(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_AJUDANTE_UM").Value) Then
                        lbl_Ajudante_Um.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_AJUDANTE_UM").Value
                    End If
                    If IsNumeric(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_AJUDANTE_DOIS").Value) Then
                        txt_Ajudante_Dois.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_AJUDANTE_DOIS").Value
                    End If
                    If Not IsDBNull(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_AJUDANTE_DOIS").Value) Then
                        lbl_Ajudante_Dois.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_AJUDANTE_DOIS").Value
                    End If
                    If IsNumeric(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_AJUDANTE_TRES").Value) Then
                        txt_Ajudante_Tres.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_AJUDANTE_TRES").Value
                    End If
                    If Not IsDBNull(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_AJUDANTE_TRES").Value) Then
                        lbl_Ajudante_Tres.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_AJUDANTE_TRES").Value
                    End If
                    If IsNumeric(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_CONFERENTE").Value) Then
                        txt_Conferente.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_CONFERENTE").Value
                    End If
                    If Not IsDBNull(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_CONFERENTE").Value) Then
                        lbl_Conferente.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_CONFERENTE").Value
                    End If
                    If Not IsDBNull(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("VL_CARGA").Value) Then
                        txt_VlCarga.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("VL_CARGA").Value
                    End If

                    If Not IsDBNull(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DT_CARREGAMENTO").Value) Then
                        txtDtCarregamento.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DT_CARREGAMENTO").Value
                    End If

                    ' Setting Text does not raise Validating, so the status handler is called
                    ' directly to run its own processing of the code. The CancelEventArgs is a
                    ' new, discarded object, so any Cancel it sets has no effect here.
                    If IsNumeric(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_ORDEM_SERVICO").Value) Then
                        txtSituacao.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_ORDEM_SERVICO").Value
                        txtSituacao_Validating(sender, New System.ComponentModel.CancelEventArgs)
                    End If

                    If Not IsDBNull(frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_OBS").Value) Then
                        txtObservacoes.Text = frm_Montagem_Cargas.dgv_Pesquisa.CurrentRow.Cells("DS_OBS").Value
                    End If

                    ' The cargo code comes from Codigo_Pesquisado, and the grid and totals panel
                    ' become visible before Carrega_Grid_Cargas loads the grid.
                    lbl_Codigo_Carga.Text = Codigo_Pesquisado
                    dgv_Carga.Visible = True
                    pnl_Totais_Cargas.Visible = True

                    Carrega_Grid_Cargas()

                    Formata_Campos()

                Case Else
                    lbl_Codigo_Carga.Text = ""
                    dgv_Carga.Visible = False
                    pnl_Totais_Cargas.Visible = False
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Entidades"

    ''' <summary>
    ''' The GotFocus and LostFocus pair hands the field to ComFocus with its hint text and to
    ''' SemFocus; the vehicle and route fields use the same pairing.
    ''' </summary>
    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 0)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq calls the search button's handler directly,
            ' passing the KeyEventArgs as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Entidade_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character goes through Numeros by its character code, and the returned code
        ' replaces the key, so that filter decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            Dim Sql_Geral As String

            ' When the box text equals txt_DescCampo, validation ends at once, with no lookup and
            ' no change to the label or error icon.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text is looked up. CLng converts it before it is concatenated into the
            ' SQL, so "12.5" becomes 12 under VB's round-half-to-even, and a number beyond the
            ' Long range throws into the Catch.
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Adotb_Geral As New Recordset
                With Adotb_Geral
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows, which
                    ' the not-found test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql_Geral = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Entidade.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Adotb_Geral, Sql_Geral)
                    Sql_Geral = String.Empty
                    ' When no row is found, the error icon is shown and e.Cancel keeps focus in
                    ' the field. When a row is found, the label takes DS_ENTIDADE and passing an
                    ' empty message clears the icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Adotb_Geral = Nothing
            Else
                ' Empty or non-numeric text clears the label and error icon, and validation
                ' passes.
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            ' frm_Nome is overwritten with this form's name before the entity search opens. Load
            ' reads the same variable to choose edit mode, so its earlier value is gone after this
            ' point.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Veículos"

    Private Sub txt_Veiculo_GotFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.GotFocus
        ComFocus(Me, txt_Veiculo, "Código do Veículo.", 0)
    End Sub

    Private Sub txt_Veiculo_LostFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.LostFocus
        SemFocus(Me, txt_Veiculo, 1)
    End Sub

    Private Sub txt_Veiculo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Veiculo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Veiculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        ' The vehicle box filters keys through Letras instead of Numeros, so non-digit text can
        ' reach Validating, where the ElseIf branch handles it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Veiculo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            Dim Sql_Geral As String

            If txt_Veiculo.Text = txt_DescCampo Then Exit Sub
            ' Validation has three outcomes: a numeric code is looked up, any other non-empty text
            ' opens the vehicle search, and empty text clears the label and icon.
            If IsNumeric(txt_Veiculo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()
                Dim Adotb_Geral As New Recordset
                With Adotb_Geral
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql_Geral = ""
                    Sql_Geral = "SELECT DS_VEICULO, NR_PESO_BRUTO FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = " & CLng(txt_Veiculo.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Adotb_Geral, Sql_Geral)
                    Sql_Geral = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value

                        ' A null NR_PESO_BRUTO adds nothing, and the label keeps the plain
                        ' description set just above. A weight of 1500 gives
                        ' "DESC [ Peso Bruto - 1500 ]", and zero or negative weights add nothing.
                        If Not IsDBNull(.Fields("NR_PESO_BRUTO").Value) AndAlso CDbl(.Fields("NR_PESO_BRUTO").Value) > 0 Then
                            lbl_Veiculo.Text = lbl_Veiculo.Text & " [ Peso Bruto - " & .Fields("NR_PESO_BRUTO").Value & " ]"
                        End If

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Adotb_Geral = Nothing
            ElseIf txt_Veiculo.Text <> "" Then
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
                If Not IsNumeric(txt_Veiculo.Text) Then
                    txt_Veiculo.Text = ""
                    lbl_Veiculo.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Veiculo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Veiculo_Click(sender As Object, e As EventArgs) Handles btn_Veiculo.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Cod_Transportador is reset to "" before any check, so it stays empty when the flag is off,
    ''' when the vehicle box is not numeric, or when no vehicle row exists. For vehicle 25 whose row
    ''' has CD_TRANSPORTADOR 7, it ends as 7.
    ''' </summary>
    Private Sub Get_Transportador_Veiculos()
        Try
            Dim Sql_Geral As String

            Cod_Transportador = ""

            ' The gate is the X_ATUALIZA_TRANSPORTADOR_MONTAGEM_CARGA setting that Load stores in
            ' this flag; it must be read before this method is useful.
            If Not X_Atualiza_Transportador_Carga_Pedido Then Exit Sub
            If Not IsNumeric(txt_Veiculo.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Transportador Veículo."
            Application.DoEvents()
            Dim Adotb_Geral As New Recordset
            With Adotb_Geral
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql_Geral = ""
                Sql_Geral = "SELECT CD_TRANSPORTADOR FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = " & CLng(txt_Veiculo.Text)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Adotb_Geral, Sql_Geral)
                Sql_Geral = String.Empty
                ' Only a found row sets the carrier and clears the vehicle error icon; when no row
                ' is found, both stay as they were, and nothing cancels.
                If .RecordCount > 0 Then
                    Cod_Transportador = .Fields("CD_TRANSPORTADOR").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                End If
                .Close()
            End With
            Adotb_Geral = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotas"

    Private Sub txt_Rota_GotFocus(sender As Object, e As EventArgs) Handles txt_Rota.GotFocus
        ComFocus(Me, txt_Rota, "Código da Rota.", 0)
    End Sub

    Private Sub txt_Rota_LostFocus(sender As Object, e As EventArgs) Handles txt_Rota.LostFocus
        SemFocus(Me, txt_Rota, 1)
    End Sub

    Private Sub txt_Rota_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Rota.KeyDown
        Try
            ' The route field uses the same search key shortcut as the entity and vehicle fields,
            ' calling the route button's handler directly.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Rota_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Rota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Rota.KeyPress
        ' Route codes pass through the same Numeros filter as entity codes, one character code at
        ' a time.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

End Class
