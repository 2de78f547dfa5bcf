' Event handlers for part of the order form: the redispatch carrier, delivery term and negotiator
' boxes check a typed numeric code against the database through client-side ADODB recordsets. Each
' lookup fills a description label and sets or clears an icon on frm_Principal.ErrorProvider.
' Search buttons first write a caller name into the shared Variaveis.frm_Nome and then open a
' shared search form. Other handlers show focus hints, filter keystrokes, mark value changes
' through X_Alterou_Valores, reformat fields with Formata_Campos, and pass a number to Relatorio
' to choose the printed layout. The services-detail button saves the order before opening its
' detail form and reloads the order with Localizar afterwards.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The key stored in Variaveis.Cd_Campo_Pesq opens the carrier search as if the button were
    ''' clicked; the KeyEventArgs is passed on as the click's EventArgs.
    ''' </summary>
    Private Sub txt_Transportador_Redespacho_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador_Redespacho.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Transportador_Redespacho_Click(sender, e)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code must match an entity flagged as a carrier that is also active. On failure the
    ''' error icon is shown and e.Cancel keeps focus in the box. On success the name goes into
    ''' lbl_Transportador_Redespacho. Non-numeric text, including an empty box, clears the label and
    ''' the icon and is accepted without cancelling.
    ''' </summary>
    Private Sub txt_Transportador_Redespacho_Validating(sender As Object, e As CancelEventArgs) Handles txt_Transportador_Redespacho.Validating
        Try

            ' When the text equals Variaveis.txt_DescCampo, validation is skipped completely, so
            ' the label and the error icon keep their current state.
            If txt_Transportador_Redespacho.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador_Redespacho.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador Redespacho."
                ' DoEvents lets the status bar repaint the wait message before the query blocks
                ' the UI thread.
                Application.DoEvents()

                Dim TbEntidades As New Recordset
                Dim TbEntidades1 As Recordset
                Dim Mensagem As String

                ' Both variables refer to the same Recordset object. The With block works on
                ' TbEntidades1 while Abrir_RecordSet receives TbEntidades, so the connection and
                ' cursor set here apply to the recordset that is opened.
                TbEntidades1 = TbEntidades

                With TbEntidades1
                    .ActiveConnection = ConexaoBd.CnBanco

                    ' A client-side cursor makes ADO fill RecordCount with the real row count; the
                    ' zero test below depends on it.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is concatenated into the WHERE clause, and only numeric text
                    ' reaches this point. X_Transportador = 1 limits matches to carriers, so a
                    ' valid entity code that is not a carrier returns zero rows and gets the "no
                    ' carrier" message.
                    Mensagem = "SELECT CD_ENTIDADE, " &
                               "DS_ENTIDADE, " &
                               "X_ATIVO " &
                               "FROM DBO.TBL_ENTIDADES " &
                               "WHERE CD_ENTIDADE = " & txt_Transportador_Redespacho.Text & " AND X_Transportador = 1"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0,
                               TbEntidades, Mensagem)

                    Mensagem = String.Empty

                    ' When no row is found, the error icon is set, focus returns to the box and
                    ' validation is cancelled, so the user cannot leave the field with this code.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                                      txt_Transportador_Redespacho,
                                                      "Nenhum Transportador com este Código",
                                                      ErrorIconAlignment.MiddleLeft)

                        txt_Transportador_Redespacho.Focus()
                        e.Cancel = True
                        ' Each early Exit Sub closes the recordset itself because it skips the
                        ' common Close at the end of the block.
                        .Close()
                        Exit Sub
                    Else

                        ' An inactive carrier is rejected in the same way.
                        ' lbl_Transportador_Redespacho is not touched, so it still shows whatever
                        ' name it held before.
                        If .Fields("X_ATIVO").Value = False Then
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                                          txt_Transportador_Redespacho,
                                                          "Transportador não está ativo",
                                                          ErrorIconAlignment.MiddleLeft)

                            txt_Transportador_Redespacho.Focus()
                            e.Cancel = True
                            .Close()
                            Exit Sub
                        Else
                            lbl_Transportador_Redespacho.Text = .Fields("DS_ENTIDADE").Value

                            ' An empty message clears any icon left by an earlier failed attempt
                            ' on this box.
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                                          txt_Transportador_Redespacho, "",
                                                          ErrorIconAlignment.MiddleLeft)
                        End If

                    End If

                    .Close()
                    TbEntidades = Nothing
                    TbEntidades1 = Nothing
                End With

            Else
                lbl_Transportador_Redespacho.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                              txt_Transportador_Redespacho, "",
                                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Redespacho_Click(sender As Object, e As EventArgs) Handles btn_Transportador_Redespacho.Click
        Try

            ' The "_Transportador_Redespacho" suffix differs from the "_Negociador" suffix used by
            ' btn_Negociador_Click, so the two uses of frm_PesqEntidades from this form leave
            ' different names in the shared variable.
            Variaveis.frm_Nome = Name & "_Transportador_Redespacho"

            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The link sets frm_Nome to a fixed marker and passes the client code on only when it is
    ''' numeric. Otherwise Codigo_Pesquisado keeps its previous value when Get_Tela_Padrao(0) is
    ''' called.
    ''' </summary>
    Private Sub lkb_Cliente_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Cliente.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Cliente.Text


        Call Procedures.Get_Tela_Padrao(0)
    End Sub

    ''' <summary>
    ''' The focus handlers follow one pattern: ComFocus with a hint text and 0 on entry, SemFocus
    ''' with 1 on exit.
    ''' </summary>
    Private Sub txt_Classifcacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classifcacao.GotFocus
        Call Procedures.ComFocus(Me, txt_Classifcacao, "Classificação.", 0)
    End Sub

    Private Sub txt_Classifcacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classifcacao.LostFocus
        Call Procedures.SemFocus(Me, txt_Classifcacao, 1)
    End Sub

    Private Sub txt_Validade_GotFocus(sender As Object, e As EventArgs) Handles txt_Validade.GotFocus
        Call Procedures.ComFocus(Me, txt_Validade, "Validade do Pedido.", 0)
    End Sub

    Private Sub txt_Validade_LostFocus(sender As Object, e As EventArgs) Handles txt_Validade.LostFocus
        Call Procedures.SemFocus(Me, txt_Validade, 1)
    End Sub

    Private Sub txt_Validade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Validade.KeyPress
        ' Validity and tax description are free-text boxes, so their keystrokes go through
        ' Funcoes.Letras rather than a numeric filter.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrVolumes_GotFocus(sender As Object, e As EventArgs) Handles txt_NrVolumes.GotFocus
        Call Procedures.ComFocus(Me, txt_NrVolumes, "Quantidade de Volumes.", 0)
    End Sub

    Private Sub txt_NrVolumes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrVolumes.KeyPress
        ' NumerosD receives the character code and the current text of ActiveControl, which is
        ' this box while it has focus. Its result replaces the typed character.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_NrVolumes_LostFocus(sender As Object, e As EventArgs) Handles txt_NrVolumes.LostFocus
        Call Procedures.SemFocus(Me, txt_NrVolumes, 1)
    End Sub

    Private Sub txt_NrVolumes_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrVolumes.Validating
        ' Unlike txt_VlOutras and txt_VlCotacao, this box calls Formata_Campos with no placeholder
        ' check.
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlOutras_GotFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.GotFocus
        Call Procedures.ComFocus(Me, txt_VlOutras, "Outros Valores.", 0)
    End Sub

    Private Sub txt_VlOutras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        ' When Verifica_Itens returns True, the keystroke is marked handled and discarded. The
        ' character is still passed through NumerosD afterwards.
        e.Handled = Verifica_Itens()

        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.LostFocus
        Call Procedures.SemFocus(Me, txt_VlOutras, 1)
    End Sub

    Private Sub txt_VlOutras_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlOutras.Validating
        Try

            If txt_VlOutras.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlOutras_TextChanged(sender As Object, e As EventArgs) Handles txt_VlOutras.TextChanged
        ' Any text change sets X_Alterou_Valores, including changes made in code, so loading a
        ' value also sets the flag.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_PrEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_PrEntrega.GotFocus
        Call Procedures.ComFocus(Me, txt_PrEntrega, "Código do Prazo de Entrega.", 0)
    End Sub

    Private Sub txt_PrEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_PrEntrega.LostFocus
        Call Procedures.SemFocus(Me, txt_PrEntrega, 1)
    End Sub

    Private Sub txt_PrEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrEntrega.KeyPress
        ' Code boxes use Numeros, which receives only the character code and not the current text.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_PrEntrega_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrEntrega.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_PrEntrega_Click(sender, e)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the carrier lookup against TBL_PRAZO_ENTREGA, and on a match it also fills the
    ''' delivery date. The date is the emission date plus NR_DIAS, so NR_DIAS = 15 gives a delivery
    ''' date 15 days after txt_DtEmissao, formatted dd/MM/yyyy. A miss cancels validation but does
    ''' not call Focus.
    ''' </summary>
    Private Sub txt_PrEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrEntrega.Validating
        Try

            If txt_PrEntrega.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_PrEntrega.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Prazo de Entrega."
                Application.DoEvents()

                Dim TbPrEntrega As New Recordset
                Dim TbPrEntrega1 As Recordset
                Dim Mensagem As String

                TbPrEntrega1 = TbPrEntrega

                With TbPrEntrega1
                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClient

                    Mensagem = "SELECT DS_PRAZO_ENTREGA, " &
                               "NR_DIAS " &
                               "FROM DBO.TBL_PRAZO_ENTREGA WHERE CD_PRAZO_ENTREGA = " & txt_PrEntrega.Text

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0,
                               TbPrEntrega, Mensagem)

                    Mensagem = String.Empty

                    ' Finally closes the recordset even when CDate fails on an unreadable emission
                    ' date. That exception then reaches the outer Catch, which skips the two
                    ' Nothing assignments.
                    Try
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                                      txt_PrEntrega, "Nenhum Prazo de Entrega com este Código.",
                                                      ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value

                        txt_DtEntrega.Text = Format(CDate(txt_DtEmissao.Text).AddDays(.Fields("NR_DIAS").Value),
                                                    "dd/MM/yyyy")

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                                      txt_PrEntrega, "",
                                                      ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                    .Close()
                    End Try
                    TbPrEntrega = Nothing
                    TbPrEntrega1 = Nothing
                End With

            Else
                lbl_PrEntrega.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                              txt_PrEntrega, "",
                                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_PrEntrega_Click(sender As Object, e As EventArgs) Handles btn_PrEntrega.Click
        Try

            ' Only one delivery-term search exists on this form, so the plain form name is used
            ' with no suffix.
            Variaveis.frm_Nome = Name

            Call Procedures.Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The sales contract opens only for an order that has a numeric code and at least one row in
    ''' TBL_PEDIDOS_ITENS. Otherwise the click does nothing and shows no message.
    ''' </summary>
    Private Sub btn_ContratoDeVenda_Click(sender As Object, e As EventArgs) Handles btn_ContratoDeVenda.Click
        If IsNumeric(lbl_Cod.Text) = True Then
            If Funcoes.Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & lbl_Cod.Text) > 0 Then
                Variaveis.frm_Nome = Name

                Call Procedures.Centra_Detalhamento(frm_Contrato_Venda, 0)
            End If
        End If
    End Sub

    Private Sub btn_Imprimir_PedidoInternoDeFaturamento_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_PedidoInternoDeFaturamento.Click
        Try

            ' Each print button passes its own number (3, 4, 5 or 6) to Relatorio, which chooses
            ' the report from it.
            Call Relatorio(3)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_PedidoDeProducao_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_PedidoDeProducao.Click
        Try

            Call Relatorio(4)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When Set_Registro_Bloqueado returns True, the handler stops at once. An unsaved order
    ''' (lbl_Cod not numeric) is saved first, and the handler stops if saving still leaves no code.
    ''' After the detail form, Codigo_Pesquisado is set to the order code and Localizar reloads the
    ''' order.
    ''' </summary>
    Private Sub btn_Detalhamento_Servicos_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Servicos.Click
        Try

            If Procedures.Set_Registro_Bloqueado(True, 1, TbPedidos, Me) = True Then Exit Sub

            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                ' The save prompt appears only when the user's permission row allows X_ALTERAR and
                ' btn_Editar is disabled. Answering No opens the detail form without saving.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            Call Procedures.Centra_Detalhamento(frm_Pedidos_Servicos, 1)
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text

            Localizar()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Negociador_GotFocus(sender As Object, e As EventArgs) Handles txt_Negociador.GotFocus
        Call Procedures.ComFocus(Me, txt_Negociador, "Código do Negociador.", 0)
    End Sub

    Private Sub txt_Negociador_LostFocus(sender As Object, e As EventArgs) Handles txt_Negociador.LostFocus
        Call Procedures.SemFocus(Me, txt_Negociador, 1)
    End Sub

    Private Sub txt_Negociador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Negociador.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Negociador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Negociador.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Negociador_Click(sender, e)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the carrier lookup, any entity code is accepted here. There is no carrier flag in the
    ''' query and no X_ATIVO check.
    ''' </summary>
    Private Sub txt_Negociador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Negociador.Validating
        Try

            If txt_Negociador.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Negociador.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Negociador."
                Application.DoEvents()

                Dim TbNegociador As New Recordset
                Dim TbNegociador1 As Recordset
                Dim Mensagem As String

                TbNegociador1 = TbNegociador

                With TbNegociador1
                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is concatenated the same way as in the other lookups, and only
                    ' numeric text reaches this point.
                    Mensagem = "SELECT DS_ENTIDADE " &
                               "FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Negociador.Text

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0,
                               TbNegociador, Mensagem)

                    Mensagem = String.Empty

                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                                      txt_Negociador, "Nenhum Registro com este Código.",
                                                      ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Negociador.Text = .Fields("DS_ENTIDADE").Value

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                                      txt_Negociador, "",
                                                      ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbNegociador = Nothing
                    TbNegociador1 = Nothing
                End With

            Else
                lbl_Negociador.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider,
                                              txt_Negociador, "",
                                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Negociador_Click(sender As Object, e As EventArgs) Handles btn_Negociador.Click
        Try

            Variaveis.frm_Nome = Name & "_Negociador"
            ' The title of frm_PesqEntidades is set here before showing it; the carrier search
            ' does not set it and passes "frm_Transportador" instead of an empty second argument.
            frm_PesqEntidades.Text = "Pesquisa Entidades"

            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "", False, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Dados_Click(sender As Object, e As EventArgs) Handles btn_Importar_Dados.Click
        ' This handler fills Variaveis.frm_Chamou, not frm_Nome. Localizar runs after the import
        ' form returns so the order shows the imported data.
        Variaveis.frm_Chamou = Name

        Call Procedures.Centra_Detalhamento(frm_Importar_Lancamentos, 0)
        Call Localizar()
    End Sub

    Private Sub txt_Impostos_GotFocus(sender As Object, e As EventArgs) Handles txt_Impostos.GotFocus
        Call Procedures.ComFocus(Me, txt_Impostos, "Descrição dos Impostos do Orçamento.", 0)
    End Sub

    Private Sub txt_Impostos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Impostos.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Impostos_LostFocus(sender As Object, e As EventArgs) Handles txt_Impostos.LostFocus
        Call Procedures.SemFocus(Me, txt_Impostos, 1)
    End Sub

    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.GotFocus
        Call Procedures.ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' The currency rate uses the same NumerosD filter as the other value boxes.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.LostFocus
        Call Procedures.SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    Private Sub txt_VlCotacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCotacao.Validating
        Try

            If txt_VlCotacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirPedido_Modelo2_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo2.Click
        Try

            Call Relatorio(5)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirPedido_Modelo3_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo3.Click
        Try

            Call Relatorio(6)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        Call Procedures.ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' The discount box has no character filter. When Verifica_Itens is False, e.Handled comes
        ' from Validar_Desconto_Cabecalho_Item with the item discount total Vl_Desconto_Itens.
        ' When it is True, keystrokes pass untouched, the reverse of txt_VlOutras, where True
        ' blocks them.
        If Verifica_Itens() = False Then
            e.Handled = Funcoes.Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        End If
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        Call Procedures.SemFocus(Me, txt_VlDesconto, 1)
    End Sub

    Private Sub txt_VlDesconto_TextChanged(sender As Object, e As EventArgs) Handles txt_VlDesconto.TextChanged
        ' As with txt_VlOutras, any change marks the values as altered.
        X_Alterou_Valores = True
    End Sub
End Class
