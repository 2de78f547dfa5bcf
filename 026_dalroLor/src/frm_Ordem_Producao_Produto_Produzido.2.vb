' Sets up the form's toolbar icons and reads the current user's permission row for this form into
' the shared TbPermissoes recordset. It then uses the include, alter and delete flags to switch
' buttons and input fields between read-only, new, edit and cancelled states. Controla_Botoes
' reads TbPermissoes directly, so the recordset must already be open before it runs. Cancelling
' compares the screen values with the previous snapshot and records the differences. The report
' routine makes sure the record is saved before it configures and opens the report. Option Compare
' Text makes string comparisons in this file case-insensitive.
Option Compare Text

Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports dalroLor.nMivorio.TabOrder
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports dalroLor.nMivorio.Mivorio_Extension
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Mivorio.Empresarial.Repositorio.Repositorios
Imports System.Data.SqlClient
Imports VelmeZa

Partial Public Class frm_Ordem_Producao_Produto_Produzido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TbPermissoes filtered by this form's name and the logged-in user's code, then appends
    ''' " - SOMENTE LEITURA" to the window caption when the user can neither include, delete nor
    ''' alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the database query blocks the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                ' Connection and client-side cursor must be set before Abrir_RecordSet opens the
                ' recordset.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim sSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, sSql)
                sSql = String.Empty

                ' The caption changes only when all three flags are False; a single True flag,
                ' such as alter only, leaves it unchanged. If no row matches, reading the fields
                ' fails and the error goes to Trata_Erros.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
           (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Text += " - SOMENTE LEITURA"
                End If

            End With

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Icons are picked by fixed positions in frm_Principal's shared image list. If an index is out
    ''' of range, an exception goes to Trata_Erros and the buttons after it get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Dados_Importacao.Image = frm_Principal.img_Menus.Images(10)

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 enters editing and 4 cancels. Any other value passes
    ''' through the Select and only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' With no include, delete or alter rights, the form is locked with Habilita_Campo mode
            ' 2 whatever Comando asks for.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
           (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Call Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

            Select Case Comando
                Case 1 'Novo()

                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Procedures.Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Procedures.Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Both snapshots shrink to one element, so the first cancel after Novo finds
                    ' Vetor_Dados_Anterior.Length = 1 and records no change history.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    If txt_Produto.Enabled = True Then
                        txt_Produto.Focus()
                    End If

                    ' Lot fields follow the product code currently in txt_Produto.
                    ConfiguraCamposLote()

                    ' Warehouse fields are editable only when warehouse control equals 1 and the
                    ' user is allowed to change the warehouse; otherwise all four controls are
                    ' disabled.
                    If Usa_Controle_por_Almoxarifado = 1 Then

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

                    ' The default warehouse is filled in only when its code is numeric, so an
                    ' empty default leaves the fields as they were.
                    If IsNumeric(Cod_Almoxarifado_Padrao) = True Then
                        txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                        lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                    End If

                    pnlReacaoQuimica.Visible = False
                    Call Formata_Campos()

                    ' Header data loads after Formata_Campos, so the formatting is already in
                    ' place when the values arrive.
                    Carrega_Dados_Cabecalho()

                    frm_Principal.ErrorProvider.Clear()

                Case 3 'Editar()
                    ' Without alter permission, command 3 changes nothing, and the buttons keep
                    ' their previous state.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Call Procedures.Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False

                        ' In edit mode, Excluir depends on delete permission. In new mode it
                        ' follows include permission instead.
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If

                        btn_Cancelar.Enabled = True

                        ConfiguraCamposLote()

                        If Usa_Controle_por_Almoxarifado = 1 Then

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

                    End If

                ' Cancel disables the fields and restores Novo and Editar according to the include
                ' and alter flags.
                Case 4 'Cancela_Click()
                    Call Procedures.Habilita_Campo(2, Me)

                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If

                    btn_Salvar.Enabled = False
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If
                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False

                    ' The chemical reaction panel appears only for company type 3 and when the
                    ' product in txt_Produto is a controlled material.
                    If NumerotipoEmpresa = 3 Then
                        If VerificarMaterialControlado(txt_Produto.Text) Then
                            pnlReacaoQuimica.Visible = True
                        Else
                            pnlReacaoQuimica.Visible = False
                        End If
                    Else
                        pnlReacaoQuimica.Visible = False
                    End If

                    frm_Principal.ErrorProvider.Clear()

                    ' The current screen values are captured so they can be compared with the
                    ' previous snapshot.
                    Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                    ' History is written only when a real previous snapshot exists, meaning it has
                    ' more than one element. The reset to one element in Novo prevents a
                    ' comparison against stale data.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' Arrays are reference types, so both variables now point to the same array.
                    ' The next cancel's Carrega_Vetor_Dados_Tela result becomes the new current
                    ' value.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' If txt_Produto is empty or not an integer, TryParse leaves codigoProduto at 0, and
    ''' UsaControleLote is asked about product 0.
    ''' </summary>
    Private Sub ConfiguraCamposLote()

        Dim codigoProduto As Integer

        Integer.TryParse(txt_Produto.Text, codigoProduto)

        If _loteServico.UsaControleLote(codigoProduto) Then
            txt_Lote.Enabled = True
            lbl_Lote.Enabled = True
            btn_Lote.Enabled = True
            lkb_Lote.Enabled = True
        Else
            txt_Lote.Enabled = False
            lbl_Lote.Enabled = False
            btn_Lote.Enabled = False
            lkb_Lote.Enabled = False
        End If

    End Sub

    Private Sub Relatorio()
        Try

            ' An unsaved record (no numeric ID) is saved first. If the ID is still not numeric
            ' afterwards, for example because saving failed, the report is abandoned.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                ' Btn_Editar is disabled while Controla_Botoes has the form in new or edit mode.
                ' Only then, and only with alter permission, is the user asked whether to save
                ' pending changes.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' The print settings window opens before the report filter is built.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Monta Formula do Relatório a Visualizar
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_ENTRADA} = " & ed_Entrada.Text

            ' The record filter is passed through the shared Ds_Formula_Relatorio variable,
            ' assigned just before, not as an argument. It selects rows whose CD_ENTRADA equals
            ' the number in ed_Entrada.
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
