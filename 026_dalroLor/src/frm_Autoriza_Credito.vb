' Collects a user code or login plus a password, checks them against TBL_USUARIOS, and then grants
' or refuses an authorization that another screen asked for. The requesting screen is known only
' through the shared frm_Chamou string. Autorizar first matches it to a permission flag or limit
' on the user it found. It then matches it again to write the authorizing user's code into the
' record that screen is editing, or onto a property of that screen. The result goes back through
' the shared X_Autorizou_Credito and Cod_Usuario_Autorizou_Desconto values, which Shown and Cancel
' reset and only a fully successful Autorizar sets. InstanciarPropriedades must run in Load before
' Autorizar, because the purchase-order branch uses the services it builds.
Imports ADODB

Imports Ninject
Imports Ninject.Parameters

Imports System.Reflection

Imports Mivorio.Empresarial.Bibliotecas.Criptografias
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.Cadastros
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Negocios.Compras

''' <summary>
''' frm_Chamou is read both in Load and in Autorizar. It chooses the layout, the permission flag or
''' limit that is checked, and where the authorizing user's code is written. A value that no Case
''' matches gets the compact layout and only the user and password check, with no write-back. It
''' still returns success through the shared result values.
''' </summary>
Public Class frm_Autoriza_Credito

    ''' <summary>
    ''' Resolved from the Ninject kernel in InstanciarPropriedades and passed to every service built
    ''' there, so the user, department, purchase-configuration and purchase-order services all work
    ''' through this same context instance.
    ''' </summary>
    Private _contextoIoc As BancoContexto
    Private _contextoRepositorio As RepositorioBase
    ''' <summary>
    ''' Loads the authorizing user as a Usuario object in the purchase-order branch of Autorizar.
    ''' When a department authorization already exists, it also supplies the group description for
    ''' the message.
    ''' </summary>
    Private _buscarUsuarioServico As BuscarUsuarioServico
    ''' <summary>
    ''' Supplies the department detailing list that decides whether a purchase order goes through
    ''' department balance control, and the available balance read by
    ''' ValidarValorSaldoDepartamentoOrdemCompra.
    ''' </summary>
    Private _departamentoServico As DepartamentoServico
    ''' <summary>
    ''' Used only by ValidarPermissaoGrupo, which reads the current purchase configuration and then
    ''' the group's permission under that configuration.
    ''' </summary>
    Private _compraConfiguracaoServico As CompraConfiguracaoServico
    ''' <summary>
    ''' Performs the department-controlled purchase-order authorization and inserts department
    ''' permission records. Both calls depend on the services having been built in Load.
    ''' </summary>
    Private _ordemCompraServico As OrdemCompraServico

    Private Sub frm_Autoriza_Credito_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' A login preset by the caller applies to one showing only. After it is cleared here, the
        ' next Load leaves txt_Usuario editable unless the caller sets the value again. The value
        ' also matters to the LiberacaoSaldoFlex check in Autorizar, which skips its flag test
        ' only while it is non-empty.
        DescricaoLoginSolicitacaoSenha = String.Empty

    End Sub

    Private Sub frm_Autoriza_Credito_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Key presses raised on the form are passed to the shared Enter_Tab helper together with
        ' this form. txt_Usuario adds its own comma filter on top of this.
        Enter_Tab(Me, e)

    End Sub

    ''' <summary>
    ''' Runs before Autorizar can be reached, which is why the services are created here. If
    ''' creating them throws, Trata_Erros reports it and the service fields stay Nothing for the
    ''' later purchase-order branch.
    ''' </summary>
    Private Sub frm_Autoriza_Credito_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Try

            InstanciarPropriedades()

            ' Only the two pending-authorization search screens can attach a reason. For them the
            ' motive box is shown and the form is widened to 686x164 to fit it; every other caller
            ' gets the compact 290x165 layout with just user and password. In Autorizar, a
            ' non-blank reason on these callers turns the write-back into a recorded refusal
            ' instead of an approval.
            Select Case frm_Chamou

                Case "frm_Busca_Orcamentos_Pendentes_Autorizar",
                     "frm_Busca_Requisicao_Pendentes_Autorizar"

                    txt_Motivo_Autorizacao.Visible = True
                    lab_Motivo_Autorizacao.Visible = True
                    Me.Size = New Size(686, 164)

                Case Else

                    Me.Size = New Size(290, 165)

            End Select

            ' When the caller already knows which login must authorize, the name is filled in and
            ' the box is locked, so only the password can be typed. FormClosed clears the value
            ' again.
            If Not String.IsNullOrEmpty(DescricaoLoginSolicitacaoSenha) Then
                txt_Usuario.Text = DescricaoLoginSolicitacaoSenha
                txt_Usuario.Enabled = False
            End If

        Catch ex As Exception

            ' Any failure while preparing the form is shown through Trata_Erros with the exception
            ' message, this handler's name and the form name. Because the exception is caught, the
            ' form still opens.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Autoriza_Credito_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        ' The two shared result values are reset every time the dialog appears. A caller reading
        ' them after the dialog closes therefore sees a refusal unless Autorizar reached its final
        ' success steps during this showing.
        X_Autorizou_Credito = False
        Cod_Usuario_Autorizou_Desconto = String.Empty

    End Sub

    Private Sub cmd_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Cancelar.Click

        ' Cancelling writes the same refusal values before closing, so a result left by an earlier
        ' successful showing cannot carry into this one.
        X_Autorizou_Credito = False
        Cod_Usuario_Autorizou_Desconto = String.Empty
        Me.Close()

    End Sub


    Private Sub cmd_Confirmar_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Confirmar.Click

        Try

            ' Autorizar catches its own exceptions. This outer handler reports anything that still
            ' escapes, in the same Trata_Erros format.
            Autorizar()

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each of the three text boxes calls ComFocus with its prompt text on entry and SemFocus on
    ''' exit, passing the trailing numeric arguments as given.
    ''' </summary>
    Private Sub txt_Motivo_Autorizacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Motivo_Autorizacao.GotFocus

        Call ComFocus(Me, txt_Motivo_Autorizacao, "Motivo não Autorização.", 0)

    End Sub


    Private Sub txt_Motivo_Autorizacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Motivo_Autorizacao.LostFocus

        Call SemFocus(Me, txt_Motivo_Autorizacao, 1)

    End Sub

    Private Sub txt_Senha_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Senha.GotFocus

        Call ComFocus(Me, txt_Senha, "Digite sua Senha.", 0)

    End Sub

    Private Sub txt_Senha_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Senha.LostFocus

        Call SemFocus(Me, txt_Senha, 1)

    End Sub


    Private Sub txt_Usuario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Usuario.GotFocus

        Call ComFocus(Me, txt_Usuario, "Nome de Usuário.", 0)

    End Sub

    Private Sub txt_Usuario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Usuario.KeyPress

        Select Case e.KeyChar

            ' Commas are discarded before they reach the box. Without this, a typed code
            ' containing a comma could pass the IsNumeric test in Autorizar and be converted by
            ' NumeroSql, which reads the comma according to the current culture rather than
            ' keeping it as typed.
            Case ","c : e.Handled = True

        End Select

    End Sub

    Private Sub txt_Usuario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Usuario.LostFocus

        Call SemFocus(Me, txt_Usuario, 1)

    End Sub

    ''' <summary>
    ''' Builds the context and services that the purchase-order checks use later. The department,
    ''' purchase-configuration and purchase-order services receive the global Codigo_Usuario,
    ''' Codigo_Filial and Codigo_Empresa. They are therefore tied to the session user, not to the
    ''' user who authorizes in this dialog.
    ''' </summary>
    Private Sub InstanciarPropriedades()
        _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()
        _contextoRepositorio = RepositorioBaseEmpresarial.ObterInstancia
        _buscarUsuarioServico = New BuscarUsuarioServico(_contextoIoc)
        _departamentoServico = New DepartamentoServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)
        _compraConfiguracaoServico = New CompraConfiguracaoServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)
        _ordemCompraServico = New OrdemCompraServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)
    End Sub

    ''' <summary>
    ''' Validates the typed identity, checks the permission the requesting screen needs, records the
    ''' approval, and only then reports success. Every refusal path shows a message, closes the
    ''' recordset and exits, leaving X_Autorizou_Credito False and Cod_Usuario_Autorizou_Desconto
    ''' empty as set at the start. The success values are assigned only after the second Select has
    ''' finished its writes. An exception midway, for example from converting screen text, goes to
    ''' Trata_Erros and also leaves the refusal values in place.
    ''' </summary>
    Private Sub Autorizar()

        Try

            ' Rst is a single-row lookup of the authorizing user. Every exit path closes it and
            ' drops the reference before leaving.
            Dim Rst As New ADODB.Recordset
            Dim X_Sql As String = ""
            Dim Cd_Usuario_Autorizou As Long = 0

            ' Reset here as well as in Shown, so a second Confirm after a failed attempt starts
            ' from a refusal.
            X_Autorizou_Credito = False

            Cod_Usuario_Autorizou_Desconto = String.Empty

            With Rst

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is needed for RecordCount to hold the real row count. With
                ' ADO's default server-side cursor the count can come back as -1, and the zero-row
                ' test below would then miss an unknown user.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Digits are treated as the numeric user code and anything else as the login. For
                ' example, "27" becomes WHERE CD_CODUSUARIO = 27 after NumeroSql, while ab'c
                ' becomes WHERE DS_LOGIN = 'ab''c', the single quote doubled so it stays inside
                ' the literal. Both queries also require X_ATIVO = 1, so an inactive user is
                ' reported as not found.
                If IsNumeric(txt_Usuario.Text) Then

                    ' The column list is identical in both branches. Every flag or limit read
                    ' later through .Fields must appear here, so a new permission check needs its
                    ' column added to both queries.
                    X_Sql = "SELECT " & _
                            "CD_CODUSUARIO, " & _
                            "DS_LOGIN, " & _
                            "DS_SENHA, " & _
                            "DS_USUARIO, " & _
                            "PR_MAXIMO_DESCONTO_SAIDAS, " & _
                            "PR_MAXIMO_DESCONTO_FINANCEIRO, " & _
                            "VL_MAXIMO_DESCONTO_FINANCEIRO, " & _
                            "X_PERMITE_FINALIZAR_CONFERENCIA_CEGA, " & _
                            "X_PERMITE_LANCAR_PEDIDO_ORDEM_COMPRA_REPETIDA, " & _
                            "X_AUTORIZA_NF_ENTRADA_QTDE_DIFERENTE_OC, " & _
                            "X_PERMITIR_ZERAR_ITENS_ENTREGA_NF, " & _
                            "X_AUTORIZA_VENDA_VALOR_ABAIXO_MINIMO, " & _
                            "X_PERMITIR_DESBLOQUEAR_REGISTRO, " & _
                            "X_LIBERAR_QUANTIDADE_CONFERENCIA, " & _
                            "X_LIBERAR_CODIGO_BARRAS_CONFERENCIA, " & _
                            "X_AUTORIZAR_REQUISICAO, " & _
                            "X_AUTORIZAR_ORCAMENTO, " & _
                            "X_AUTORIZA_COTA_MENSAL_ORDEM_COMPRA, " & _
                            "X_AUTORIZA_PAGAMENTO, " & _
                            "X_AUTORIZA_ENTREGA_PRODUTOS, " & _
                            "X_AUTORIZA_CREDITO, " & _
                            "X_AUTORIZA_DESCONTO, " & _
                            "X_AUTORIZA_ORDEM_COMPRA, " & _
                            "X_AUTORIZA_COTACAO_COMPRA, " & _
                            "X_DESBLOQUEAR_ULTIMA_COMPRA_VENCIDA," & _
                            "X_AUTORIZA_VENDA_VALOR_ABAIXO_MINIMO," & _
                            "X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA, " & _
                            "X_AUTORIZA_FLEX_NEGATIVO, " & _
                            "X_AUTORIZA_DIFERENCA_CONCILIACAO, " & _
                            "X_AUTORIZA_ULTRAPASSAR_VALOR_ORCADO_CENTRO_CUSTO " & _
                            "FROM DBO.TBL_USUARIOS " & _
                            "WHERE (CD_CODUSUARIO = " & NumeroSql(txt_Usuario.Text) & ") " & _
                            "  AND (X_ATIVO = 1)"

                Else

                    X_Sql = "SELECT " & _
                            "CD_CODUSUARIO, " & _
                            "DS_LOGIN, " & _
                            "DS_SENHA, " & _
                            "DS_USUARIO, " & _
                            "PR_MAXIMO_DESCONTO_SAIDAS, " & _
                            "PR_MAXIMO_DESCONTO_FINANCEIRO, " & _
                            "VL_MAXIMO_DESCONTO_FINANCEIRO, " & _
                            "X_PERMITE_FINALIZAR_CONFERENCIA_CEGA, " & _
                            "X_PERMITE_LANCAR_PEDIDO_ORDEM_COMPRA_REPETIDA, " & _
                            "X_AUTORIZA_NF_ENTRADA_QTDE_DIFERENTE_OC, " & _
                            "X_PERMITIR_ZERAR_ITENS_ENTREGA_NF, " & _
                            "X_AUTORIZA_VENDA_VALOR_ABAIXO_MINIMO, " & _
                            "X_PERMITIR_DESBLOQUEAR_REGISTRO, " & _
                            "X_LIBERAR_QUANTIDADE_CONFERENCIA, " & _
                            "X_LIBERAR_CODIGO_BARRAS_CONFERENCIA, " & _
                            "X_AUTORIZAR_REQUISICAO, " & _
                            "X_AUTORIZAR_ORCAMENTO, " & _
                            "X_AUTORIZA_COTA_MENSAL_ORDEM_COMPRA, " & _
                            "X_AUTORIZA_PAGAMENTO, " & _
                            "X_AUTORIZA_ENTREGA_PRODUTOS, " & _
                            "X_AUTORIZA_CREDITO, " & _
                            "X_AUTORIZA_DESCONTO, " & _
                            "X_AUTORIZA_ORDEM_COMPRA, " & _
                            "X_AUTORIZA_COTACAO_COMPRA, " & _
                            "X_DESBLOQUEAR_ULTIMA_COMPRA_VENCIDA," & _
                            "X_AUTORIZA_VENDA_VALOR_ABAIXO_MINIMO," & _
                            "X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA, " & _
                            "X_AUTORIZA_FLEX_NEGATIVO, " & _
                            "X_AUTORIZA_DIFERENCA_CONCILIACAO, " & _
                            "X_AUTORIZA_ULTRAPASSAR_VALOR_ORCADO_CENTRO_CUSTO " & _
                            "FROM DBO.TBL_USUARIOS " & _
                            "WHERE (DS_LOGIN      = '" & txt_Usuario.Text.Replace("'", "''") & "') " & _
                            "AND (X_ATIVO = 1)"

                End If

                ' Abrir_RecordSet opens Rst with the built query and receives this method's and
                ' this form's names alongside it. X_Sql is cleared once the query has been handed
                ' over.
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, CLng(0), Rst, X_Sql)

                X_Sql = String.Empty

                ' No row means no active user with that code or login. Focus returns to
                ' txt_Usuario so the identity can be typed again.
                If .RecordCount = 0 Then

                    Call MsgBox("Nenhum Usuário com está Identificação.", CType(MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                    txt_Usuario.Focus()
                    .Close()
                    Rst = Nothing
                    Exit Sub

                End If

                Dim criptografia As CriptografiaServico = New CriptografiaServico()
                ' The stored DS_SENHA is compared with the output of CriptografiaServico.Cifra
                ' applied to the typed password; the typed text itself is never compared. Not
                ' applies to the whole comparison, because VB gives = higher precedence than Not.
                ' A mismatch sends focus back to txt_Senha.
                If Not .Fields("DS_SENHA").Value = criptografia.Cifra(txt_Senha.Text) Then

                    Call MsgBox("Senha do Usuário Inválida.", CType(MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                    txt_Senha.Focus()
                    .Close()
                    Rst = Nothing
                    Exit Sub

                End If

                ' First pass over the caller name. Each Case refuses the user when the permission
                ' flag for that operation is False, and some also enforce a numeric limit. Callers
                ' with no Case here need only a valid user and password. Many callers appear in
                ' both Select blocks, so a new or renamed screen must use the same string in both.
                Select Case frm_Chamou

                    Case "frm_Ordem_Servico_Situacao"

                        Dim codigoSituacao As String = frm_Ordem_Servico.txt_Status_Situacao.Text
                        ' A service-order status change requires a row in TBL_USUARIOS_SITUACOES
                        ' linking the status code shown on frm_Ordem_Servico to the authorizing
                        ' user. When the lookup comes back empty, the user is refused and, unlike
                        ' most refusals, focus is not moved.
                        If retornarValorConsulta(Of String)(String.Format("SELECT CD_STATUS FROM TBL_USUARIOS_SITUACOES WHERE CD_STATUS = {0} AND CD_USUARIO = {1}", NumeroSql(codigoSituacao), .Fields("CD_CODUSUARIO").Value), Nothing, False) = "" Then
                            Call MsgBox("Usuário sem Permissão para atualizar o status da ordem!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            .Close()
                            Rst = Nothing
                            Exit Sub
                        End If

                    ' Import validation and the quantity screen further down rely on the same
                    ' X_AUTORIZA_NF_ENTRADA_QTDE_DIFERENTE_OC flag, with different messages.
                    ' Neither has a write-back in the second Select.
                    Case "frm_Validacao_Importar_NF_Entrada"

                        If .Fields("X_AUTORIZA_NF_ENTRADA_QTDE_DIFERENTE_OC").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Autorizar importação de Nota de Compra DIFERENTE da Ordem de Compra!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Finishing a blind conference needs X_PERMITE_FINALIZAR_CONFERENCIA_CEGA. On
                    ' success, the conference row later receives the authorizing user's code.
                    Case "frm_NotaFiscal_Entrada_Conferencia"

                        If .Fields("X_PERMITE_FINALIZAR_CONFERENCIA_CEGA").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Finalizar Conferência!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_NotaFiscal_Entrada_Quantidade_OC"

                        If .Fields("X_AUTORIZA_NF_ENTRADA_QTDE_DIFERENTE_OC").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Autorizar Quantidades NF/Ordem Compra!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Clearing delivery quantities on billing notes is gated by
                    ' X_PERMITIR_ZERAR_ITENS_ENTREGA_NF. This caller has no write-back Case, so
                    ' its outcome reaches the caller only through the shared result values.
                    Case "frm_Notas_Faturamento_Zerar_Quantidade_Entrega"

                        If .Fields("X_PERMITIR_ZERAR_ITENS_ENTREGA_NF").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Limpar/Zerar Quantidade de Entrega!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' All the below-minimum-price screens share
                    ' X_AUTORIZA_VENDA_VALOR_ABAIXO_MINIMO. Most have no write-back. Only the
                    ' pedido, balcão and rápido order variants and the orçamento-itens variant
                    ' have a Case in the second Select.
                    Case "frm_Pre_Venda_Itens_Valor_Minimo_Venda",
                         "frm_Pedidos_Rapido_Valor_Minimo_Venda",
                         "frm_Pedidos_Itens_Valor_Minimo_Venda",
                         "frm_Pedidos_Balcao_Valor_Minimo_Venda",
                         "frm_Outras_Notas_Itens_Valor_Minimo_Venda",
                         "frm_Ordem_Servico_Produtos_Valor_Minimo_Venda",
                         "frm_Orcamentos_Itens_Valor_Minimo_Venda",
                         "frm_Orcamentos_Balcao_Valor_Minimo_Venda",
                         "frm_Orcamentos_Valor_Minimo_Venda",
                         "frm_Notas_Faturamento_Itens_Valor_Minimo_Venda",
                         "frm_Ordem_Servico_Servicos_Valor_Minimo_Venda",
                         "frm_Pedidos_Servicos_Valor_Minimo_Venda",
                         "frm_Notas_Faturamento_Servicos_Valor_Minimo_Venda",
                         "frm_Pedidos_Valor_Minimo_Venda",
                         "frm_Ordem_Servico_Valor_Minimo_Venda",
                         "frm_Ordem_Servico_Simplificado_Valor_Minimo_Venda",
                         "frm_Pre_Venda_Simplificado_Valor_Minimo_Venda"

                        If .Fields("X_AUTORIZA_VENDA_VALOR_ABAIXO_MINIMO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Venda Abaixo do Mínimo Permitido!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Unlocking a blocked record, releasing conference quantities and enabling
                    ' barcode entry each test a single flag. None of them writes anything
                    ' afterwards in this method.
                    Case "frm_Registro_Bloqueado"

                        If .Fields("X_PERMITIR_DESBLOQUEAR_REGISTRO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Desbloquear Registro!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_Conferencias_Produtos_Quantidades"

                        If .Fields("X_LIBERAR_QUANTIDADE_CONFERENCIA").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Quantidade!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_Conferencias_Produtos"

                        If .Fields("X_LIBERAR_CODIGO_BARRAS_CONFERENCIA").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Habilitar Código de Barras!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Requisitions use X_AUTORIZAR_REQUISICAO. In the write-back, a non-blank
                    ' reason typed in the motive box turns the approval into a refusal.
                    Case "frm_Busca_Requisicao_Pendentes_Autorizar"

                        If .Fields("X_AUTORIZAR_REQUISICAO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Autorizar Orçamentos!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_Busca_Orcamentos_Pendentes_Autorizar"

                        If .Fields("X_AUTORIZAR_ORCAMENTO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Autorizar Orçamentos!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                        Dim X_Maximo_Desconto As String = .Fields("PR_MAXIMO_DESCONTO_SAIDAS").Value
                        ' Besides the flag, budget approval compares a discount percentage with
                        ' the user's PR_MAXIMO_DESCONTO_SAIDAS. The discount is the sum of the
                        ' PR_DESCONTO_ORCAMENTO and VL_DESCONTO_ITENS_ORCAMENTO cells of the
                        ' current row of frm_Busca_Orcamentos_Pendentes, divided by
                        ' VL_TOTAL_ORCAMENTO. For example, cells 20 and 30 give 50, and with a
                        ' total of 1000 the percentage is 50 / 1000 * 100 = 5.
                        Dim X_Desconto As String = CType(CDbl(frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ORCAMENTO").Value) +
                                                         CDbl(frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("VL_DESCONTO_ITENS_ORCAMENTO").Value), String)
                        Dim X_Valor As String = CType(frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL_ORCAMENTO").Value, String)
                        ' Text that IsNumeric rejects falls back to "0", so the CDbl calls that
                        ' follow do not throw on it. The same fallback is applied to the maximum
                        ' and to the computed percentage.
                        If Not IsNumeric(X_Valor) Then
                            X_Valor = "0"
                        End If
                        If Not IsNumeric(X_Desconto) Then
                            X_Desconto = "0"
                        End If
                        Dim X_Percentual_Desconto As String = CType((CDbl(X_Desconto) / CDbl(X_Valor)) * 100, String)
                        If Not IsNumeric(X_Maximo_Desconto) Then
                            X_Maximo_Desconto = "0"
                        End If
                        If Not IsNumeric(X_Percentual_Desconto) Then
                            X_Percentual_Desconto = "0"
                        End If
                        ' A maximum of zero, including a missing or non-numeric one turned into 0
                        ' above, means no limit: any percentage is accepted. With a maximum of 4,
                        ' the 5 from the example is refused, and the message shows both values as
                        ' unformatted text.
                        If CDbl(X_Maximo_Desconto) > 0 Then

                            If CDbl(X_Percentual_Desconto) > CDbl(X_Maximo_Desconto) Then

                                Call MsgBox("Percentual de Desconto Superior ao Permitido para o Usuário Atual!" & vbCrLf & "Percentual Permitido: " & X_Maximo_Desconto & vbCrLf & "Percentual Solicitado: " & X_Percentual_Desconto, CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                                txt_Usuario.Focus()
                                .Close()
                                Rst = Nothing
                                Exit Sub

                            End If

                        End If


                    ' Both settlement screens need X_AUTORIZA_PAGAMENTO. The second Select then
                    ' marks the current installment as authorized in the payable or receivable
                    ' parcel table.
                    Case "frm_Financeiro_Baixa_Titulos_CR", "frm_Financeiro_Baixa_Titulos_CP"

                        If .Fields("X_AUTORIZA_PAGAMENTO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Autorizar Pagamento.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Credit release for billing notes, NFSe, simplified service orders and the
                    ' two pending-search screens uses X_AUTORIZA_CREDITO. Of these, only
                    ' frm_Notas_Faturamento and frm_Busca_Orcamentos_Pendentes have write-back
                    ' Cases below.
                    Case "frm_Notas_Faturamento",
                         "frm_Notas_Faturamento_NFSe",
                         "frm_Ordem_Servico_Simplificado",
                         "frm_Busca_Orcamentos_Pendentes",
                         "frm_Busca_Pedidos_Pendentes"

                        If .Fields("X_AUTORIZA_CREDITO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Crédito/Venda.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Purchase-order approval. The pending-orders search needs only this flag.
                    ' frm_Compras_Ordem_Compra and its value-limit variant go on to the
                    ' department, value and monthly quota checks in the second Select, which can
                    ' still refuse.
                    Case "frm_Compras_Ordem_Compra",
                         "frm_Compras_Ordem_Compra_Valor_Limite",
                         "frm_Busca_Compras_Ordem_Compra_Pendentes"

                        If .Fields("X_AUTORIZA_ORDEM_COMPRA").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Autorizar Ordem de Compra.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Purchase quotation approval. Each of the three callers has its own
                    ' write-back below that stamps CD_USUARIO_AUTORIZOU and DT_AUTORIZACAO on
                    ' TBL_COMPRAS_COTACAO.
                    Case "frm_Busca_Cotacao_Compra_Pendentes",
                         "frm_Compras_Cotacao",
                         "frm_Importar_Lancamentos_Cotacao"

                        If .Fields("X_AUTORIZA_COTACAO_COMPRA").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Autorizar Cotação de Compra.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Quota overrides need X_AUTORIZA_COTA_MENSAL_ORDEM_COMPRA. On success, the
                    ' order gets the authorizing user and date and, depending on the purchase
                    ' configuration, a new CD_STATUS.
                    Case "frm_Compras_Ordem_Compra_Valor_Cota"

                        If .Fields("X_AUTORIZA_COTA_MENSAL_ORDEM_COMPRA").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Autorizar Cota Ordem de Compra.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' These discount callers need only X_AUTORIZA_DESCONTO, with no percentage
                    ' limit. Of them, only the nested Select of the next Case and the write-back
                    ' for frm_Busca_Orcamentos_Pendentes touch related screens.
                    Case "frm_Notas_Faturamento_Itens_Desconto",
                         "frm_Notas_Faturamento_Itens_Desconto_FrPagto",
                         "frm_Notas_Faturamento_Simplificado",
                         "frm_Busca_Orcamentos_Pendentes_Desconto",
                         "frm_Busca_Pedidos_Pendentes_Desconto"

                        If .Fields("X_AUTORIZA_DESCONTO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Desconto.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Callers in this list check the discount flag and then the requested
                    ' percentage against PR_MAXIMO_DESCONTO_SAIDAS. The nested Select reads the
                    ' requested value from the screen named in frm_Chamou. Callers without a
                    ' nested Case, such as the Desconto_Vendedor variants, keep the initial text,
                    ' which IsNumeric rejects, so it becomes 0 and never exceeds the limit.
                    Case "frm_Orcamentos_Desconto",
                         "frm_Orcamentos_Balcao_Desconto",
                         "frm_Orcamentos_Itens_Desconto_Maximo",
                         "frm_Orcamentos_Balcao_Desconto_Maximo_Cabecalho",
                         "frm_Orcamentos_Balcao_Desconto_Maximo",
                         "frm_Pedidos_Desconto_Maximo",
                         "frm_Pedidos_Itens_Desconto_Maximo",
                         "frm_Pedidos_Balcao_Desconto_Maximo_Cabecalho",
                         "frm_Pedidos_Rapido_Desconto_Maximo_Cabecalho",
                         "frm_Pedidos_Rapido_Desconto_Maximo",
                         "frm_Pre_Venda_Itens_Desconto_Maximo",
                         "frm_Outras_Notas_Itens_Desconto_Maximo",
                         "frm_Ordem_Servico_Produtos_Desconto_Maximo",
                         "frm_Notas_Faturamento_Itens_Desconto_Maximo",
                         "frm_Pedidos_Rapido_Desconto_Vendedor",
                         "frm_Pedidos_Balcao_Desconto_Vendedor",
                         "frm_Pre_Venda_Simplificado_Desconto_Vendedor",
                         "frm_Pre_Venda_Simplificado_Desconto_Maximo",
                         "frm_Pedidos_Itens_Desconto_Vendedor",
                         "frm_Pedidos_Desconto_Vendedor",
                         "frm_Orcamentos_Itens_Desconto_Vendedor",
                         "frm_Orcamentos_Desconto_Vendedor",
                         "frm_Orcamentos_Balcao_Desconto_Vendedor",
                         "frm_Notas_Faturamento_Desconto",
                         "frm_Orcamentos_Desconto_Maximo",
                         "frm_Notas_Faturamento_Desconto_Maximo"

                        If .Fields("X_AUTORIZA_DESCONTO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Desconto.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                        Dim X_Maximo_Desconto As String = .Fields("PR_MAXIMO_DESCONTO_SAIDAS").Value
                        Dim X_Desconto_Solicitado As String = ""

                        ' Header discounts come from txt_PrDesconto of the relevant screen, and
                        ' item discounts from txt_PrDesconto_Item or txt_PrDesconto_Produto. For
                        ' frm_Notas_Faturamento_Desconto_Maximo the value comes from the form's
                        ' Pr_Desconto member instead of a text box. Each of these forms must still
                        ' be loaded for the read to find the value.
                        Select Case frm_Chamou

                            Case "frm_Orcamentos_Desconto"

                                X_Desconto_Solicitado = frm_Orcamentos.txt_PrDesconto.Text

                            Case "frm_Orcamentos_Balcao_Desconto"

                                X_Desconto_Solicitado = frm_Orcamentos_Balcao.txt_PrDesconto.Text

                            Case "frm_Orcamentos_Balcao_Desconto_Maximo_Cabecalho"

                                X_Desconto_Solicitado = frm_Orcamentos_Balcao.txt_PrDesconto.Text

                            Case "frm_Orcamentos_Balcao_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Orcamentos_Balcao.txt_PrDesconto_Item.Text

                            Case "frm_Orcamentos_Itens_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Orcamentos_Itens.txt_PrDesconto.Text

                            Case "frm_Pedidos_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Pedidos.txt_PrDesconto.Text

                            Case "frm_Pedidos_Itens_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Pedidos_Itens.txt_PrDesconto.Text

                            Case "frm_Pedidos_Balcao_Desconto_Maximo_Cabecalho"

                                X_Desconto_Solicitado = frm_Pedidos_Balcao.txt_PrDesconto.Text

                            Case "frm_Pedidos_Rapido_Desconto_Maximo_Cabecalho"

                                X_Desconto_Solicitado = frm_Pedidos_Rapido.txt_PrDesconto.Text

                            Case "frm_Pedidos_Rapido_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Pedidos_Rapido.txt_PrDesconto_Produto.Text

                            Case "frm_Pre_Venda_Itens_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Pre_Venda_Itens.txt_PrDesconto.Text

                            Case "frm_Pre_Venda_Simplificado_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Pre_Venda_Simplificado.txt_PrDesconto_Item.Text

                            Case "frm_Ordem_Servico_Produtos_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Ordem_Servico_Produtos.txt_PrDesconto.Text

                            Case "frm_Notas_Faturamento_Itens_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Notas_Faturamento_Itens.txt_PrDesconto.Text

                            Case "frm_Notas_Faturamento_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Notas_Faturamento.Pr_Desconto

                            Case "frm_Orcamentos_Desconto_Maximo"

                                X_Desconto_Solicitado = frm_Orcamentos.txt_PrDesconto.Text

                        End Select

                        If Not IsNumeric(X_Maximo_Desconto) Then
                            X_Maximo_Desconto = "0"
                        End If
                        If Not IsNumeric(X_Desconto_Solicitado) Then
                            X_Desconto_Solicitado = "0"
                        End If
                        If CDbl(X_Maximo_Desconto) > 0 Then

                            ' The test is strictly greater. With a maximum of 10, a request of
                            ' 12.5 is refused, and the message shows both values through the
                            ' Standard format with two decimals. A request of exactly 10 passes.
                            If CDbl(X_Desconto_Solicitado) > CDbl(X_Maximo_Desconto) Then

                                Call MsgBox("Percentual de Desconto Superior ao Permitido para o Usuário Atual!" & vbCrLf & "Percentual Permitido: " & Format(CDbl(X_Maximo_Desconto), "Standard") & vbCrLf & "Percentual Solicitado: " & Format(CDbl(X_Desconto_Solicitado), "Standard"), CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                                txt_Usuario.Focus()
                                .Close()
                                Rst = Nothing
                                Exit Sub

                            End If

                        End If

                    ' Only the flag is checked for this caller, and no write-back follows for it.
                    Case "frm_Orcamentos_Itens_Desconto"

                        If .Fields("X_AUTORIZA_DESCONTO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Desconto.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Amounts below the customer's minimum are released by
                    ' X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA. None of these callers has a
                    ' write-back in this method.
                    Case "frm_Orcamentos_Itens_Minimo_Carteira",
                         "frm_Orcamentos_Balcao_Minimo_Carteira",
                         "frm_Orcamentos_Minimo_Carteira",
                         "frm_Pedidos_Itens_Minimo_Carteira",
                         "frm_Pedidos_Minimo_Carteira"

                        If .Fields("X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Efetuar a Liberação.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_Pre_Venda_Itens_Desconto"

                        If .Fields("X_AUTORIZA_CREDITO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Desconto.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Credit release for order, service-order, pre-sale, budget and note screens.
                    ' Only some have a write-back below: the order, balcão, rápido, restriction
                    ' and grouped-billing screens, load assembly, service orders and the plain
                    ' budget screens. The rest learn the outcome only from the shared result
                    ' values.
                    Case "frm_Pedidos",
                         "frm_Pedidos_Itens",
                         "frm_Pedidos_Balcao",
                         "frm_Pedidos_Rapido",
                         "frm_Pedidos_Restricao",
                         "frm_Pedidos_Faturamento_Agrupado",
                         "frm_Ordem_Servico",
                         "frm_Ordem_Servico_Produtos",
                         "frm_Pre_Venda",
                         "frm_Pre_Venda_Itens",
                         "frm_Orcamentos",
                         "frm_Orcamentos_Itens",
                         "frm_Orcamentos_Balcao",
                         "frm_Orcamentos_Servicos",
                         "frm_Outras_Notas_Itens",
                         "frm_Notas_Faturamento_Itens",
                         "frm_Busca_Pedidos_Pendentes_Restricao",
                         "frm_Montagem_Cargas_Detalhamento"

                        If .Fields("X_AUTORIZA_CREDITO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Crédito.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Order discount callers. Each has a write-back below that stores the user in
                    ' CD_USUARIO_AUTORIZOU_DESCONTO of TBL_PEDIDOS.
                    Case "frm_Pedidos_Desconto",
                         "frm_Pedidos_Itens_Desconto",
                         "frm_Pedidos_Balcao_Desconto",
                         "frm_Pedidos_Rapido_Desconto"

                        If .Fields("X_AUTORIZA_DESCONTO").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Desconto.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' The repeated-OC, product-delivery and overdue-purchase callers each test a
                    ' single flag. The first two have write-backs below; the overdue-purchase
                    ' screens do not.
                    Case "frm_Pedidos_OC_Repetida"

                        If .Fields("X_PERMITE_LANCAR_PEDIDO_ORDEM_COMPRA_REPETIDA").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Liberar Ordem Compra Repetida.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_PDV_Conferencia_Entrega"

                        If .Fields("X_AUTORIZA_ENTREGA_PRODUTOS").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Entrega de Produtos.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_Orcamentos_Compra_Vencida",
                         "frm_Orcamentos_Balcao_Compra_Vencida",
                         "frm_Notas_Faturamento_Compra_Vencida",
                         "frm_Notas_Faturamento_NFSe_Compra_Vencida",
                         "frm_Pedidos_Compra_Vencida",
                         "frm_Pedidos_Balcao_Compra_Vencida",
                         "frm_Pedidos_Rapido_Compra_Vencida",
                         "frm_Ordem_Servico_Compra_Vencida",
                         "frm_Ordem_Servico_Simplificado_Compra_Vencida"

                        If .Fields("X_DESBLOQUEAR_ULTIMA_COMPRA_VENCIDA").Value = False Then

                            Call MsgBox("Usuário sem Permissão para Autorizar Cliente com Compra Vencida.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_Financeiro_Baixa_Titulos_Baixa_Desconto_CR",
                         "frm_Financeiro_Baixa_Titulos_Baixa_Desconto_CP"

                        Dim X_Percentual_Desconto As String = ""
                        ' A financial discount on a single settlement is turned into a percentage
                        ' of the received amount. For example, a discount of 15 on 300 received
                        ' gives 100 * 15 / 300 = 5. The first two characters of lab_Origem choose
                        ' the rule, and any prefix other than CR or CP applies no limit.
                        X_Percentual_Desconto = CStr(100 * CDbl(frm_Financeiro_Baixa_Titulos_Baixa.txt_VlDesconto.Text) / CDbl(frm_Financeiro_Baixa_Titulos_Baixa.txt_VlRecebido.Text))

                        Select Case Mid(frm_Financeiro_Baixa_Titulos_Baixa.lab_Origem.Text, 1, 2)

                            Case "CR"

                                ' For receivables, a percentage cap in
                                ' PR_MAXIMO_DESCONTO_FINANCEIRO takes precedence when it is above
                                ' zero; with a cap of 4, the 5 from the example is refused. Only
                                ' when that cap is zero is the absolute cap
                                ' VL_MAXIMO_DESCONTO_FINANCEIRO compared with the discount value
                                ' itself. These refusals do not move focus.
                                If CDbl(.Fields("PR_MAXIMO_DESCONTO_FINANCEIRO").Value) > 0 Then

                                    If CDbl(.Fields("PR_MAXIMO_DESCONTO_FINANCEIRO").Value) < CDbl(X_Percentual_Desconto) Then

                                        Call MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                                        .Close()
                                        Rst = Nothing
                                        Exit Sub

                                    End If

                                Else

                                    If CDbl(.Fields("VL_MAXIMO_DESCONTO_FINANCEIRO").Value) > 0 Then

                                        If CDbl(frm_Financeiro_Baixa_Titulos_Baixa.txt_VlDesconto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO_FINANCEIRO").Value) Then

                                            Call MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                                            .Close()
                                            Rst = Nothing
                                            Exit Sub

                                        End If

                                    End If

                                End If

                            ' Payables use only the absolute cap. With
                            ' VL_MAXIMO_DESCONTO_FINANCEIRO at 100, a discount of 120 is refused
                            ' and 100 passes. A zero cap means no limit.
                            Case "CP"

                                If CDbl(.Fields("VL_MAXIMO_DESCONTO_FINANCEIRO").Value) > 0 Then

                                    If CDbl(frm_Financeiro_Baixa_Titulos_Baixa.txt_VlDesconto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO_FINANCEIRO").Value) Then

                                        Call MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                                        .Close()
                                        Rst = Nothing
                                        Exit Sub

                                    End If

                                End If

                        End Select

                        'Parte responsável por fazer com que um usuário sem grupo vinculado seja validado.
                    Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Desconto_CR_Multi"

                        ' Multiple settlement reads its limits from the user's group when CD_GRUPO
                        ' is filled, and otherwise from the user's own row; the group code goes
                        ' into the filter as read. Whichever table is used, _prPermitidoPorConfig
                        ' receives VL_MAXIMO_DESCONTO_FINANCEIRO and _prPermitidoPorGrupo receives
                        ' PR_MAXIMO_DESCONTO_FINANCEIRO.
                        Dim _prPermitidoPorConfig As Double = 0
                        Dim _prPermitidoPorGrupo As Double = 0
                        Dim _usuario As String = ""
                        _usuario = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_GRUPO", "TBL_USUARIOS", "CD_CODUSUARIO = " & .Fields("CD_CODUSUARIO").Value, "", "")

                        If Not String.IsNullOrWhiteSpace(Trim(_usuario)) Then
                            _prPermitidoPorConfig = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & _usuario & " ", "", "")
                            _prPermitidoPorGrupo = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & _usuario & " ", "", "")
                        Else
                            _prPermitidoPorConfig = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & .Fields("CD_CODUSUARIO").Value, "", "")
                            _prPermitidoPorGrupo = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & .Fields("CD_CODUSUARIO").Value, "", "")
                        End If

                        ' Only a positive VL_DESCONTO on the current grid row is checked. The
                        ' percentage test sits inside the absolute test, so it runs only when the
                        ' absolute limit is non-zero and was not exceeded. Example: a discount of
                        ' 50 on a VL_SALDO of 400 is 12.5 percent. With an absolute limit of 100
                        ' and a percentage limit of 10, the first test passes and the second
                        ' refuses it.
                        If CDbl(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value) > 0 Then

                            If _prPermitidoPorConfig <> 0 Then
                                If _prPermitidoPorConfig < CDbl(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value) Then

                                    Call MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                                    X_Autorizou_Credito = False
                                    .Close()
                                    Rst = Nothing
                                    Exit Sub
                                End If

                                If _prPermitidoPorGrupo > 0 Then
                                    If CDbl(CStr(CDbl(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value) * 100 / CDbl(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.CurrentRow.Cells("VL_SALDO").Value))) > _prPermitidoPorGrupo Then

                                        Call MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        X_Autorizou_Credito = False
                                        .Close()
                                        Rst = Nothing
                                        Exit Sub
                                    End If
                                End If

                            End If
                        End If

                        ' Whenever this case does not refuse, the authorizing user's code is left
                        ' on the Tag of frm_Financeiro_Baixa_Titulos_Baixa, including when no
                        ' discount was entered.
                        frm_Financeiro_Baixa_Titulos_Baixa.Tag = .Fields("CD_CODUSUARIO").Value

                    Case "LiberacaoSaldoFlex"

                        ' When the caller preset the login through DescricaoLoginSolicitacaoSenha,
                        ' X_AUTORIZA_FLEX_NEGATIVO is not consulted and a correct password is
                        ' enough. Otherwise a user without the flag is refused.
                        If String.IsNullOrEmpty(DescricaoLoginSolicitacaoSenha) AndAlso Not (.Fields("X_AUTORIZA_FLEX_NEGATIVO").Value) Then

                            Call MsgBox("Usuário sem Permissão para Autorizar Saldo Flex Negativo!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_Financeiro_Conciliacao_Extrato_Manual_Conciliacao_Divergencia_Financeira"

                        If .Fields("X_AUTORIZA_DIFERENCA_CONCILIACAO").Value = False Then

                            Call MsgBox("Usuário sem permissão para finalizar conciliação com divergência de valores!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    Case "frm_Custos_Desdobramentos"

                        If .Fields("X_AUTORIZA_ULTRAPASSAR_VALOR_ORCADO_CENTRO_CUSTO").Value = False Then

                            Call MsgBox("Usuário sem permissão para autorizar ultrapassar valor orçado do centor de custo!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                    ' Both projection screens reuse X_AUTORIZA_PAGAMENTO. On success they receive
                    ' the user code as an Integer property.
                    Case "frmFinanceiroProjecoesPendentes", "frm_Financeiro_Projecoes"

                        If .Fields("X_AUTORIZA_PAGAMENTO").Value = False Then

                            Call MsgBox("Usuário sem permissão para autorizar projeção financeira!", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                            txt_Usuario.Focus()
                            .Close()
                            Rst = Nothing
                            Exit Sub

                        End If

                End Select

                ' Every permission test has passed; from here on the code is mostly written out.
                ' It is read as a Long and later narrowed with CInt wherever a service or form
                ' property expects an Integer.
                Cd_Usuario_Autorizou = .Fields("CD_CODUSUARIO").Value

                ' Second pass over the caller name. It writes the authorizing user into the record
                ' the caller is working on, or onto a property of the calling form, and for
                ' purchase orders it runs further limit checks that can still refuse. Each
                ' status-bar text followed by Application.DoEvents lets frm_Principal repaint
                ' between the database calls.
                Select Case frm_Chamou

                    Case "frm_NotaFiscal_Entrada_Conferencia"

                        frm_Principal.st_Status.Text = "Aguarde... Autorizando Conferência."
                        Application.DoEvents()

                        ' The conference key comes from the label on
                        ' frm_NotaFiscal_Entrada_Conferencia, so that form must still be loaded
                        ' with the conference shown.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA " & _
                                                  "SET CD_USUARIO_AUTORIZOU_CONFERENCIA = " & Cd_Usuario_Autorizou & _
                                                  " WHERE CD_CONFERENCIA = " & NumeroSql(frm_NotaFiscal_Entrada_Conferencia.lbl_Cod.Text))

                    Case "frm_PDV_Conferencia_Entrega"

                        ' Every grid row whose X_GERAR cell equals True gets its own UPDATE keyed
                        ' by CD_ID_ITEM, and unmarked rows are skipped. With no marked rows
                        ' nothing is written, yet the dialog still reports success.
                        For i As Integer = 0 To frm_PDV_Conferencia_Entrega.dgv_Produtos.RowCount - 1

                            If Not frm_PDV_Conferencia_Entrega.dgv_Produtos.Rows(i).Cells("X_GERAR").Value = True Then Continue For

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Entregou o Produto."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS_CONTROLE_ENTREGA SET CD_USUARIO_ENTREGOU = " & Cd_Usuario_Autorizou & " WHERE CD_ID_ITEM = " & frm_PDV_Conferencia_Entrega.dgv_Produtos.Rows(i).Cells("CD_ID_ITEM").Value)

                        Next

                    Case "frm_Notas_Faturamento"

                        frm_Principal.st_Status.Text = "Aguarde... Autorizando Crédito/Venda."
                        Application.DoEvents()

                        ' The UPDATE runs only when the note already has a numeric code. GravarMD5
                        ' is then called with the same CD_LANCAMENTO filter right after the write.
                        If IsNumeric(frm_Notas_Faturamento.lbl_Cod.Text) Then

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " & _
                                                      "SET CD_USUARIO_AUTORIZOU_CREDITO = " & _
                                                      Cd_Usuario_Autorizou & _
                                                      " WHERE CD_LANCAMENTO = " & NumeroSql(frm_Notas_Faturamento.lbl_Cod.Text))
                            GravarMD5(String.Format("CD_LANCAMENTO = {0}", NumeroSql(frm_Notas_Faturamento.lbl_Cod.Text)), "TBL_NOTAS_FATURAMENTO", "")
                        End If

                    Case "frm_Notas_Faturamento_Desconto"

                        frm_Principal.st_Status.Text = "Aguarde... Autorizando Desconto."
                        Application.DoEvents()

                        ' Here the code label is used without an IsNumeric guard. A label that
                        ' CDbl cannot convert makes NumeroSql throw, and the error handler reports
                        ' it before any success value is set. GravarMD5 follows with the same
                        ' filter.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " & _
                                                  " SET CD_USUARIO_AUTORIZOU_DESCONTO = " & _
                                                  Cd_Usuario_Autorizou & _
                                                  " WHERE CD_LANCAMENTO = " & NumeroSql(frm_Notas_Faturamento.lbl_Cod.Text))

                        GravarMD5(String.Format("CD_LANCAMENTO = {0}", NumeroSql(frm_Notas_Faturamento.lbl_Cod.Text)), "TBL_NOTAS_FATURAMENTO", "")

                    Case "frm_Pedidos",
                         "frm_Pedidos_Valor_Minimo_Venda"

                        frm_Principal.st_Status.Text = "Aguarde... Autorizando Crédito/Venda."
                        Application.DoEvents()

                        If IsNumeric(frm_Pedidos.lbl_Cod.Text) Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS Set CD_USUARIO_AUTORIZOU_CREDITO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & NumeroSql(frm_Pedidos.lbl_Cod.Text))
                        End If

                        ' For orders, the user code is also kept on
                        ' Cd_Usuario_Autorizou_Pendencia_Financeira of the calling form. An order
                        ' without a numeric code yet therefore still carries the authorizer on the
                        ' form after the dialog closes. The balcão and rápido variants below
                        ' follow the same pattern, each with its own form's lbl_Cod and property.
                        frm_Pedidos.Cd_Usuario_Autorizou_Pendencia_Financeira = Cd_Usuario_Autorizou

                    Case "frm_Pedidos_Balcao",
                         "frm_Pedidos_Balcao_Valor_Minimo_Venda"

                        frm_Principal.st_Status.Text = "Aguarde... Autorizando Crédito/Venda."
                        Application.DoEvents()

                        If IsNumeric(frm_Pedidos_Balcao.lbl_Cod.Text) Then

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS Set CD_USUARIO_AUTORIZOU_CREDITO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & NumeroSql(frm_Pedidos_Balcao.lbl_Cod.Text))

                        End If

                        frm_Pedidos_Balcao.Cd_Usuario_Autorizou_Pendencia_Financeira = Cd_Usuario_Autorizou

                    Case "frm_Pedidos_Rapido",
                         "frm_Pedidos_Rapido_Valor_Minimo_Venda"

                        frm_Principal.st_Status.Text = "Aguarde... Autorizando Crédito/Venda."
                        Application.DoEvents()

                        If IsNumeric(frm_Pedidos_Rapido.lbl_Cod.Text) Then

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS Set CD_USUARIO_AUTORIZOU_CREDITO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & NumeroSql(frm_Pedidos_Rapido.lbl_Cod.Text))

                        End If

                        frm_Pedidos_Rapido.Cd_Usuario_Autorizou_Pendencia_Financeira = Cd_Usuario_Autorizou

                    ' The order comes from the current row of the grouped-billing grid, and the
                    ' CD_PEDIDO cell value is concatenated as the cell holds it.
                    Case "frm_Pedidos_Faturamento_Agrupado"

                        frm_Principal.st_Status.Text = "Aguarde... Autorizando Crédito/Venda."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS Set CD_USUARIO_AUTORIZOU_CREDITO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & frm_Pedidos_Faturamento_Agrupado.dgv_Pedidos.CurrentRow.Cells("CD_PEDIDO").Value)

                    Case "frm_Montagem_Cargas_Detalhamento"

                        frm_Principal.st_Status.Text = "Aguarde... Autorizando Crédito/Venda."
                        Application.DoEvents()

                        ' DS_ORIGEM of the current load row picks the table. NFV updates
                        ' TBL_NOTAS_FATURAMENTO, NFO updates TBL_NOTAS_EMITIDAS by CD_NOTA, and
                        ' PED updates TBL_PEDIDOS; each takes its key from the row's CD_LANCAMENTO
                        ' cell. Only the two note origins call GravarMD5, and any other origin
                        ' writes nothing.
                        Select Case frm_Montagem_Cargas_Detalhamento.dgv_Pesquisa.CurrentRow.Cells("DS_ORIGEM").Value

                            Case "NFV"

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO Set CD_USUARIO_AUTORIZOU_CREDITO = " & Cd_Usuario_Autorizou & " WHERE CD_LANCAMENTO = " & frm_Montagem_Cargas_Detalhamento.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value)
                                GravarMD5(String.Format("CD_LANCAMENTO = {0}", frm_Montagem_Cargas_Detalhamento.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value), "TBL_NOTAS_FATURAMENTO", "")

                            Case "NFO"

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS Set CD_USUARIO_AUTORIZOU_CREDITO = " & Cd_Usuario_Autorizou & " WHERE CD_NOTA = " & frm_Montagem_Cargas_Detalhamento.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value)
                                GravarMD5(String.Format("CD_NOTA = {0}", frm_Montagem_Cargas_Detalhamento.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value), "TBL_NOTAS_EMITIDAS", "")
                            Case "PED"

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS Set CD_USUARIO_AUTORIZOU_CREDITO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & frm_Montagem_Cargas_Detalhamento.dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value)

                        End Select

                    Case "frm_Compras_Ordem_Compra_Valor_Cota"
                        Dim _configuracaoAtiva As Boolean = False

                        Dim _dsConfiguracao As DataSet = New DataSet
                        _dsConfiguracao = Get_Configuracoes_Compras()

                        If _dsConfiguracao.Tables.Count > 0 Then
                            If _dsConfiguracao.Tables(0).Rows.Count > 0 Then
                                ' X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA from the first row of
                                ' the purchase configuration decides whether the order's CD_STATUS
                                ' is set to 2. With no table or no row the flag stays False. The
                                ' value goes through ToString and then CType to Boolean, so text
                                ' that is not convertible throws into the error handler.
                                _configuracaoAtiva = CType(_dsConfiguracao.Tables(0).Rows(0).Item("X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA").ToString, Boolean)
                            End If
                        End If

                        If _configuracaoAtiva Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Compra."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA Set CD_STATUS = 2 WHERE CD_ORDEM_COMPRA = " & NumeroSql(frm_Compras_Ordem_Compra.lbl_Cod.Text))

                        End If


                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Ordem de Compra."
                        Application.DoEvents()

                        ' Whatever the configuration says, the order shown in
                        ' frm_Compras_Ordem_Compra then receives the authorizer and GETDATE(),
                        ' keyed by that form's lbl_Cod.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA Set CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE() WHERE CD_ORDEM_COMPRA = " & NumeroSql(frm_Compras_Ordem_Compra.lbl_Cod.Text))


                    Case "frm_Compras_Ordem_Compra",
                         "frm_Compras_Ordem_Compra_Valor_Limite"

                        frm_Principal.st_Status.Text = "Aguarde... Buscando usuario de permissão."

                        ' The authorizing user is loaded through the service built in Load. If
                        ' InstanciarPropriedades had thrown, _buscarUsuarioServico would still be
                        ' Nothing and this call would end in the error handler.
                        Dim _usuarioEscolhido As Usuario = _buscarUsuarioServico.BuscarUsuarioId(CInt(Cd_Usuario_Autorizou))

                        frm_Principal.st_Status.Text = "Aguarde... Validando uso de controle de saldo por departamento."

                        ' Department balance control applies when the order has a department and
                        ' that department has at least one detailing entry. In that case
                        ' AutorizarOrdemCompraComControleSaldoDepartamento alone decides,
                        ' receiving the user, the order code, the department and the total as a
                        ' Decimal. A False result exits without a message from this method, and
                        ' this branch issues no UPDATE of its own. Convert.ToInt32 on non-numeric
                        ' text throws into the error handler.
                        If Not String.IsNullOrEmpty(frm_Compras_Ordem_Compra.txt_Departamento.Text) AndAlso _departamentoServico.BuscarListaDetalhamento(Convert.ToInt32(frm_Compras_Ordem_Compra.txt_Departamento.Text)).Count > 0 Then
                            If Not _ordemCompraServico.AutorizarOrdemCompraComControleSaldoDepartamento(_usuarioEscolhido, System.Convert.ToInt32(frm_Compras_Ordem_Compra.lbl_Cod.Text), System.Convert.ToInt32(frm_Compras_Ordem_Compra.txt_Departamento.Text), CType(FormatNumber(frm_Compras_Ordem_Compra.ed_VlTotal.Text), Decimal)) Then
                                .Close()
                                Rst = Nothing
                                Exit Sub
                            End If
                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Verificando valor de autorização."

                            ' Outside department control, the user's ValorOrdemCompra must be
                            ' positive and at least the order total.
                            ' ValidarValorAutorizacaoOrdemCompra shows the refusal message itself.
                            If Not ValidarValorAutorizacaoOrdemCompra(_usuarioEscolhido.ValorOrdemCompra) Then
                                .Close()
                                Rst = Nothing
                                Exit Sub
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Cota Mensal."
                            Application.DoEvents()

                            ' The monthly quota is read from the authorizing user's row. A
                            ' non-numeric result is treated as 0, which skips the whole quota
                            ' block.
                            Dim X_Cota As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "VL_COTA_MENSAL_ORDEM_COMPRA", "TBL_USUARIOS", "CD_CODUSUARIO = " & Cd_Usuario_Autorizou, "", "")

                            If Not IsNumeric(X_Cota) Then
                                X_Cota = "0"
                            End If

                            If CDbl(X_Cota) > 0 Then

                                ' A positive quota also requires the quota flag, although the
                                ' first pass checked frm_Compras_Ordem_Compra only for
                                ' X_AUTORIZA_ORDEM_COMPRA.
                                If .Fields("X_AUTORIZA_COTA_MENSAL_ORDEM_COMPRA").Value = False Then

                                    Call MsgBox("Usuário sem Permissão para Autorizar Cota Máxima Ordem de Compra.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                                    txt_Usuario.Focus()
                                    .Close()
                                    Rst = Nothing
                                    Exit Sub

                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Cota Mensal."
                                Application.DoEvents()

                                ' Sums VL_TOTAL of the orders registered in the same month and
                                ' year as lbl_DtCadastro, filtered by CD_USUARIO equal to the
                                ' session's Codigo_Usuario; the quota itself came from the
                                ' authorizing user. Example: a quota of 10000 with a month total
                                ' of 12000 is refused and both values are shown formatted. Exactly
                                ' 10000 passes because the test is strictly greater.
                                Dim X_Valor_Ordem As String = Sum_Campo_Tabela("VL_TOTAL", "TBL_COMPRAS_ORDEM_COMPRA", "MONTH(DT_CADASTRO) =  " & Month(frm_Compras_Ordem_Compra.lbl_DtCadastro.Text) & " AND YEAR(DT_CADASTRO) = '" & Year(frm_Compras_Ordem_Compra.lbl_DtCadastro.Text) & "' AND CD_USUARIO = " & CStr(Codigo_Usuario))
                                If Not IsNumeric(X_Valor_Ordem) Then
                                    X_Valor_Ordem = "0"
                                End If
                                If CDbl(X_Valor_Ordem) > CDbl(X_Cota) Then

                                    Call MsgBox("Valor das Ordens de Compras Superior ao Limite da Cota Mensal Permitida para o Usuário Atual!" & vbCrLf &
                                                "Cota Máxima Permitida para o Usuário: " & Format(CDbl(X_Cota), "Standard") & vbCrLf &
                                                "Valor Total das Ordens de Compras: " & Format(CDbl(X_Valor_Ordem), "Standard"), CType(MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                                    .Close()
                                    Rst = Nothing
                                    Exit Sub

                                End If

                            End If

                            ' Same configuration-driven status update as in the quota caller
                            ' above, followed by stamping the authorizer and date. On this path
                            ' these writes happen only after every check has passed.
                            Dim _configuracaoAtiva As Boolean = False

                            Dim _dsConfiguracao As DataSet = New DataSet
                            _dsConfiguracao = Get_Configuracoes_Compras()

                            If _dsConfiguracao.Tables.Count > 0 Then
                                If _dsConfiguracao.Tables(0).Rows.Count > 0 Then
                                    _configuracaoAtiva = CType(_dsConfiguracao.Tables(0).Rows(0).Item("X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA").ToString, Boolean)

                                End If
                            End If

                            If _configuracaoAtiva Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Compra."
                                Application.DoEvents()

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS = 2 WHERE CD_ORDEM_COMPRA = " & NumeroSql(frm_Compras_Ordem_Compra.lbl_Cod.Text))
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Ordem de Compra."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE() WHERE CD_ORDEM_COMPRA = " & NumeroSql(frm_Compras_Ordem_Compra.lbl_Cod.Text))

                        End If

                    Case "frm_Compras_Cotacao"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Cotação de Compra."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE() WHERE CD_COTACAO = " & NumeroSql(frm_Compras_Cotacao.lbl_Cod.Text))

                    ' The cotação screen takes its key from its own label. The import screen uses
                    ' the global Variaveis.Codigo_Pesquisado, which must still hold the quotation
                    ' code when this runs.
                    Case "frm_Importar_Lancamentos_Cotacao"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Cotação de Compra."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE() WHERE CD_COTACAO = " & Variaveis.Codigo_Pesquisado)

                    Case "frm_Busca_Compras_Ordem_Compra_Pendentes"

                        ' Nothing is written here; the code is only left in the global
                        ' Cod_Usuario_Autorizou_Ordem_Compra_Pendente.
                        Cod_Usuario_Autorizou_Ordem_Compra_Pendente = Cd_Usuario_Autorizou

                    Case "frm_Busca_Cotacao_Compra_Pendentes"
                        Dim _configuracaoAtiva As Boolean = False

                        Dim _dsConfiguracao As DataSet = New DataSet
                        _dsConfiguracao = Get_Configuracoes_Compras()

                        If _dsConfiguracao.Tables.Count > 0 Then
                            If _dsConfiguracao.Tables(0).Rows.Count > 0 Then
                                _configuracaoAtiva = CType(_dsConfiguracao.Tables(0).Rows(0).Item("X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA").ToString, Boolean)

                            End If
                        End If

                        ' The configuration flag is read once before the loop and applies to every
                        ' row. Each row whose X_AUTORIZAR cell equals 1 gets the authorizer and
                        ' date and, if the flag is on, CD_STATUS = 2. DBNull cells are skipped
                        ' first, so the comparison with 1 never sees a null.
                        For i As Integer = 0 To frm_Busca_Cotacao_Compra_Pendentes.dgv_Pesquisa.RowCount - 1

                            If IsDBNull(frm_Busca_Cotacao_Compra_Pendentes.dgv_Pesquisa.Rows(i).Cells("X_AUTORIZAR").Value) Then Continue For
                            If frm_Busca_Cotacao_Compra_Pendentes.dgv_Pesquisa.Rows(i).Cells("X_AUTORIZAR").Value <> 1 Then Continue For

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Ordem de Compra."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE() WHERE CD_COTACAO = " & frm_Busca_Cotacao_Compra_Pendentes.dgv_Pesquisa.Rows(i).Cells("CD_COTACAO").Value)

                            If _configuracaoAtiva Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Compra."
                                Application.DoEvents()

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET CD_STATUS = 2 WHERE CD_COTACAO = " & frm_Busca_Cotacao_Compra_Pendentes.dgv_Pesquisa.Rows(i).Cells("CD_COTACAO").Value)

                            End If
                        Next
                    Case "frm_Pedidos_Itens_Desconto"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Desconto."
                        Application.DoEvents()

                        ' Discount write-backs for order screens store the user in
                        ' CD_USUARIO_AUTORIZOU_DESCONTO of TBL_PEDIDOS. The itens variant, like
                        ' the plain one below, reads the key from frm_Pedidos.lbl_Cod, so
                        ' frm_Pedidos must be open with the order.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_DESCONTO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & NumeroSql(frm_Pedidos.lbl_Cod.Text))

                    Case "frm_Pedidos_Balcao_Desconto"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Desconto."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_DESCONTO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & NumeroSql(frm_Pedidos_Balcao.lbl_Cod.Text))

                    Case "frm_Pedidos_Rapido_Desconto"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Desconto."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_DESCONTO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & NumeroSql(frm_Pedidos_Rapido.lbl_Cod.Text))

                    Case "frm_Pedidos_Desconto"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Desconto."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_DESCONTO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & NumeroSql(frm_Pedidos.lbl_Cod.Text))

                    Case "frm_Pedidos_Restricao"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Desconto."
                        Application.DoEvents()

                        ' Restriction release stores CD_USUARIO_AUTORIZOU_RESTRICAO on the order
                        ' open in frm_Pedidos. The search-screen variant below takes the order
                        ' from the current row of frm_Busca_Pedidos_Pendentes instead of a label.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_RESTRICAO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & NumeroSql(frm_Pedidos.lbl_Cod.Text))

                    Case "frm_Pedidos_OC_Repetida"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou OC Repetida."
                        Application.DoEvents()

                        ' A repeated purchase-order reference stores
                        ' CD_USUARIO_AUTORIZOU_OC_REPETIDA on the order open in frm_Pedidos.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_OC_REPETIDA = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & NumeroSql(frm_Pedidos.lbl_Cod.Text))

                    Case "frm_Busca_Pedidos_Pendentes_Restricao"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Desconto."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_RESTRICAO = " & Cd_Usuario_Autorizou & " WHERE CD_PEDIDO = " & frm_Busca_Pedidos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value)

                    Case "frm_Ordem_Servico"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Crédito/Venda."
                        Application.DoEvents()

                        If IsNumeric(frm_Ordem_Servico.lbl_Cod.Text) Then

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_USUARIO_AUTORIZOU_CREDITO = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO_CREDITO = GETDATE() WHERE CD_ORDEM = " & NumeroSql(frm_Ordem_Servico.lbl_Cod.Text))

                        End If
                        ' The credit UPDATE, with its DT_AUTORIZACAO_CREDITO stamp, needs a
                        ' numeric order code. GravarMD5 is called for the CD_ORDEM filter whether
                        ' or not the UPDATE ran, using the label text as it stands.
                        GravarMD5(String.Format("CD_ORDEM = {0}", frm_Ordem_Servico.lbl_Cod.Text), "TBL_ORDEM_SERVICO", "")
                    Case "frm_Busca_Orcamentos_Pendentes"

                        ' A blank reason approves, stamping CD_USUARIO_AUTORIZOU and
                        ' DT_AUTORIZACAO, and then calls GravarMD5 on the same budget. A non-blank
                        ' reason records a refusal instead: CD_STATUS_SITUACAO is set to NULL and
                        ' the reason, with single quotes doubled, goes into
                        ' DS_MOTIVO_NAO_AUTORIZACAO, with no user stored. Either way the dialog
                        ' reports success, so X_Autorizou_Credito alone does not tell the two
                        ' outcomes apart.
                        If Trim(txt_Motivo_Autorizacao.Text) = "" Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE() WHERE CD_ORCAMENTO = " & frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value)

                            GravarMD5(String.Format("CD_ORCAMENTO = {0}", frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")

                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS_SITUACAO = NULL, DS_MOTIVO_NAO_AUTORIZACAO = '" & txt_Motivo_Autorizacao.Text.Replace("'", "''") & "' WHERE CD_ORCAMENTO = " & frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value)

                            GravarMD5(String.Format("CD_ORCAMENTO = {0}", frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")

                        End If

                    ' Same approve-or-refuse logic for the authorize variant, reading the budget
                    ' from the current row of frm_Busca_Orcamentos_Pendentes. For this caller Load
                    ' made the motive box visible.
                    Case "frm_Busca_Orcamentos_Pendentes_Autorizar"

                        If Trim(txt_Motivo_Autorizacao.Text) = "" Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE() WHERE CD_ORCAMENTO = " & frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value)

                            GravarMD5(String.Format("CD_ORCAMENTO = {0}", frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")

                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS_SITUACAO = NULL, DS_MOTIVO_NAO_AUTORIZACAO = '" & txt_Motivo_Autorizacao.Text.Replace("'", "''") & "' WHERE CD_ORCAMENTO = " & frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value)

                            GravarMD5(String.Format("CD_ORCAMENTO = {0}", frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")

                        End If

                    ' Requisitions follow the same approve-or-refuse rule on TBL_REQUISICAO, keyed
                    ' by the current row of frm_Busca_Requisicao_Pendentes, with no GravarMD5
                    ' call.
                    Case "frm_Busca_Requisicao_Pendentes_Autorizar"

                        If Trim(txt_Motivo_Autorizacao.Text) = "" Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE() WHERE CD_REQUISICAO = " & frm_Busca_Requisicao_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value)

                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."
                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS_SITUACAO = NULL, DS_MOTIVO_NAO_AUTORIZACAO = '" & txt_Motivo_Autorizacao.Text.Replace("'", "''") & "' WHERE CD_REQUISICAO = " & frm_Busca_Requisicao_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value)

                        End If

                    Case "frm_Orcamentos_Desconto",
                         "frm_Orcamentos_Itens_Desconto_Maximo"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."
                        Application.DoEvents()

                        ' Discount approval on the budget sets both the general and the discount
                        ' authorizer and both dates in one UPDATE. The itens variant is also keyed
                        ' by frm_Orcamentos.lbl_Cod.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET " &
                                                  "CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", " &
                                                  "CD_USUARIO_AUTORIZOU_DESCONTO = " & Cd_Usuario_Autorizou & ", " &
                                                  "DT_AUTORIZACAO_DESCONTO = GETDATE(), " &
                                                  "DT_AUTORIZACAO = GETDATE() " &
                                                  "WHERE CD_ORCAMENTO = " & NumeroSql(frm_Orcamentos.lbl_Cod.Text))

                        GravarMD5(String.Format("CD_ORCAMENTO = {0}", NumeroSql(frm_Orcamentos.lbl_Cod.Text)), "TBL_ORCAMENTOS", "")

                    Case "frm_Orcamentos_Balcao_Desconto",
                         "frm_Orcamentos_Balcao_Desconto_Maximo_Cabecalho",
                         "frm_Orcamentos_Balcao_Desconto_Maximo"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_USUARIO_AUTORIZOU_DESCONTO = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO_DESCONTO = GETDATE() WHERE CD_ORCAMENTO = " & NumeroSql(frm_Orcamentos_Balcao.lbl_Cod.Text))

                        ' Balcão budgets receive only the discount authorizer and date. The UPDATE
                        ' is keyed by lbl_Cod, and the GravarMD5 filter is built from
                        ' frm_Orcamentos_Balcao.txt_Codigo.
                        GravarMD5(String.Format("CD_ORCAMENTO = {0}", frm_Orcamentos_Balcao.txt_Codigo.Text), "TBL_ORCAMENTOS", "")

                    Case "frm_Orcamentos"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."

                        ' Plain budget screens get no database write here; only the form's
                        ' Cd_Usuario_Autorizou property receives the code.
                        frm_Orcamentos.Cd_Usuario_Autorizou = Cd_Usuario_Autorizou

                    Case "frm_Orcamentos_Balcao"

                        frm_Orcamentos_Balcao.Cd_Usuario_Autorizou = Cd_Usuario_Autorizou

                    Case "frm_Orcamentos_Itens_Valor_Minimo_Venda"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Orçamento."
                        Application.DoEvents()

                        ' The UPDATE is assembled line by line with interpolated values. It writes
                        ' the user to CD_USUARIO_AUTORIZOU and the date to
                        ' DT_AUTORIZACAO_DESCONTO, with the budget key taken from ed_Orcamento on
                        ' frm_Orcamentos_Itens.
                        Dim sql As New Text.StringBuilder

                        sql.AppendLine("UPDATE TBL_ORCAMENTOS")
                        sql.AppendLine($"   SET CD_USUARIO_AUTORIZOU = {Cd_Usuario_Autorizou} ")
                        sql.AppendLine("     , DT_AUTORIZACAO_DESCONTO = GETDATE() ")
                        sql.AppendLine($" WHERE CD_ORCAMENTO = {NumeroSql(frm_Orcamentos_Itens.ed_Orcamento.Text)} ")

                        ConexaoBd.CnBanco.Execute(sql.ToString)

                        sql.Clear()

                    Case "frm_Financeiro_Baixa_Titulos_CP"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Baixa Parcela."
                        Application.DoEvents()

                        ' Marks the selected payable installment with X_AUTORIZADO = 1 and the
                        ' authorizer, keyed by the _CD_LANCAMENTO_CP and NR_PARCELA_CP cells of
                        ' the current grid row. GravarMD5 then receives the identical two-column
                        ' filter.
                        ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS SET X_AUTORIZADO = 1, CD_USUARIO_AUTORIZOU = {Cd_Usuario_Autorizou} WHERE CD_LANCAMENTO = {frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value} AND NR_PARCELA = {frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value}")
                        GravarMD5(String.Format("CD_LANCAMENTO = {0} AND NR_PARCELA = {1}", frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value, frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value), "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "")

                    Case "frm_Financeiro_Baixa_Titulos_CR"

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário que Autorizou Baixa Parcela."
                        Application.DoEvents()

                        ' Receivables do the same on the ARECEBER parcel table, using the
                        ' _CD_LANCAMENTO and NR_PARCELA cells of dgv_Contas_AReceber.
                        ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET X_AUTORIZADO = 1, CD_USUARIO_AUTORIZOU = {Cd_Usuario_Autorizou} WHERE CD_LANCAMENTO = {frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value} AND NR_PARCELA = {frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value}")
                        GravarMD5(String.Format("CD_LANCAMENTO = {0} AND NR_PARCELA = {1}", frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value, frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value), "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "")
                    Case "frmFinanceiroProjecoesPendentes"
                        ' Projection screens only receive the code, narrowed with CInt, on their
                        ' UsuarioAutorizacao property. A code beyond Integer range would throw an
                        ' overflow here and end in the error handler.
                        frmFinanceiroProjecoesPendentes.UsuarioAutorizacao = CInt(Cd_Usuario_Autorizou)
                    Case "frm_Financeiro_Projecoes"
                        frm_Financeiro_Projecoes.UsuarioAutorizacao = CInt(Cd_Usuario_Autorizou)
                End Select

                ' On the success path the recordset is closed first, then the shared results are
                ' set, and only then is the form closed. Anything that runs when the dialog closes
                ' therefore already sees X_Autorizou_Credito True and the user code.
                .Close()

                Rst = Nothing

                ' The Long code is stored into Cod_Usuario_Autorizou_Desconto for every caller,
                ' not only the discount ones.
                Cod_Usuario_Autorizou_Desconto = Cd_Usuario_Autorizou

                X_Autorizou_Credito = True

                Me.Close()

            End With

        Catch ex As Exception

            ' Errors inside Autorizar end here. Because the success values are set only at the
            ' very end, the caller still sees a refusal.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Turns a numeric text or value into a SQL literal. CDbl parses it under the current culture,
    ''' and ToString("R") with the invariant culture writes it back with a dot as decimal separator
    ''' and enough digits to round-trip. For example, 42 and "0042" both become "42", and 1.5
    ''' becomes "1.5". Text CDbl cannot convert, such as an empty label, throws InvalidCastException
    ''' into the caller's error handler.
    ''' </summary>
    Private Shared Function NumeroSql(valor As Object) As String
        Return CDbl(valor).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Asks the purchase-order service to insert a department permission record for this order,
    ''' user and group. A Nothing result is treated as an authorization already granted: the message
    ''' names the user and the description of the user's group, focus returns to txt_Usuario, and
    ''' False is returned. Any returned record gives True with no message.
    ''' </summary>
    Private Function GravarNovaAutorizacaoDepartamentoOrcamCompra(codigoOrdemCompra As Int32, usuarioAutorizou As Usuario, codigoGrupo As Integer) As Boolean
        Dim _retorno As OrdemCompraDptoControleSaldo
        Dim _sb As New System.Text.StringBuilder

        _retorno = _ordemCompraServico.InserirNovoRegistroPermissaoDepartamento(codigoOrdemCompra, usuarioAutorizou.Codigo, codigoGrupo)

        If _retorno Is Nothing Then

            _sb.AppendLine(String.Format("Autorização pelo usuário: {0} Grupo: {1} já concedida.", usuarioAutorizou.NomeUsuario, _buscarUsuarioServico.BuscarGrupoUsuario(usuarioAutorizou.Codigo).DescricaoGrupo))

        Else

            Return True

        End If

        Call MsgBox(_sb.ToString(), MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        txt_Usuario.Focus()

        Return False

    End Function

    ''' <summary>
    ''' Compares the department's ValorDisponivel with the order total typed on
    ''' frm_Compras_Ordem_Compra, and an equal value passes. Example: with 5000 available, a total
    ''' of 5000 returns True. A total of 5000.01 shows the available balance, the order total and
    ''' the amount already spent on orders, and returns False. The order-related message lines go
    ''' through CorrigirMensagemConformeRamoAtividade.
    ''' </summary>
    Private Function ValidarValorSaldoDepartamentoOrdemCompra(codigoDepartamento As Integer) As Boolean
        Dim _departamentoSaldo As DadosDepartamentoSaldo = _departamentoServico.BuscarDepartamentoSaldoDisponivelPorId(codigoDepartamento)
        If Convert.ToDouble(_departamentoSaldo.ValorDisponivel) >= CType(frm_Compras_Ordem_Compra.ed_VlTotal.Text, Double) Then
            Return True
        End If

        Dim _sb As New System.Text.StringBuilder
        _sb.AppendLine(CorrigirMensagemConformeRamoAtividade("Valor da Ordem de Compra é maior do que o saldo dísponivel."))
        _sb.AppendLine(String.Format("Saldo atual: {0}", _departamentoSaldo.ValorDisponivel))
        _sb.AppendLine(CorrigirMensagemConformeRamoAtividade(String.Format("Valor da Ordem de Compra: {0}", FormatNumber(CDbl(frm_Compras_Ordem_Compra.ed_VlTotal.Text)))))
        _sb.AppendLine(String.Format("Valor total já faturado para este departamento: {0}", _departamentoSaldo.ValorGastoOrdemCompra))

        Call MsgBox(_sb.ToString(), MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        txt_Usuario.Focus()

        Return False

    End Function

    ''' <summary>
    ''' Returns True only when the user has a positive limit and the order total does not exceed it:
    ''' a limit of 5000 accepts 4999.99 and 5000 and refuses 5000.01. A limit of zero or less always
    ''' refuses, so authorizing outside department control needs a configured value. On refusal the
    ''' message shows the limit in Standard format and the total as typed.
    ''' </summary>
    Private Function ValidarValorAutorizacaoOrdemCompra(valorMaximoParaAutorizar As Decimal) As Boolean
        If valorMaximoParaAutorizar > 0 AndAlso CType(frm_Compras_Ordem_Compra.ed_VlTotal.Text, Double) <= Convert.ToDouble(valorMaximoParaAutorizar) Then
            Return True
        Else

            Dim _sb As New System.Text.StringBuilder
            _sb.AppendLine(CorrigirMensagemConformeRamoAtividade("Valor da Ordem de Compra Maior que o Permitido para o Usuário."))
            _sb.AppendLine(String.Format("Máximo Permitido para o Usuário: {0}", Format(valorMaximoParaAutorizar, "Standard")))
            _sb.AppendLine(CorrigirMensagemConformeRamoAtividade(String.Format("Valor do Ordem de Compra: {0}", frm_Compras_Ordem_Compra.ed_VlTotal.Text)))
            Call MsgBox(_sb.ToString(), MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            txt_Usuario.Focus()
            Return False

        End If

    End Function

    ''' <summary>
    ''' When the IsNullOrEmpty extension reports a group code as present, the code is looked up in
    ''' the group permissions of the current purchase configuration, and a found link returns True.
    ''' Otherwise the message says either that the group lacks permission or that the user has no
    ''' group, focus returns to txt_Usuario, and False is returned.
    ''' </summary>
    Private Function ValidarPermissaoGrupo(codigoGrupo As System.Nullable(Of Integer)) As Boolean
        Dim _sb As New System.Text.StringBuilder

        If Not System.ObjectExtensions.IsNullOrEmpty(codigoGrupo, True) Then

            Dim _grupoXConfiguracao As CompraGrupoXConfiguracao = _compraConfiguracaoServico.BuscarPermissaoGrupo(_compraConfiguracaoServico.BuscarConfiguracaoCompras().CodigoConfiguracao, codigoGrupo.Value)

            If _grupoXConfiguracao IsNot Nothing Then
                Return True
            Else
                _sb.AppendLine("Grupo não possui permissão.")
            End If

        Else
            _sb.AppendLine("Usuario não possui grupo vinculado a sua configuração.")
        End If

        Call MsgBox(_sb.ToString(), MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        txt_Usuario.Focus()
        Return False
    End Function

End Class
