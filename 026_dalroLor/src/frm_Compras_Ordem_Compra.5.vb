' Prints, edits, cancels and deletes the purchase order shown on this form. Printing with layout 3
' first makes sure the order is saved. It then passes two authorization checks: a per-branch
' setting that requires authorization, and the current user's value limit. Both checks share the
' flag Variaveis.X_Autorizou_Credito with the authorization form. Printing may then mark the order
' with status 2 before opening the report filtered by the order code. Editing is refused for
' status 2 and for authorized orders unless permission flags or a fresh authorization allow it.
' Deleting removes the order's child rows before the order row itself.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports Mivorio.Empresarial
Imports Mivorio.ViaCep
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Entidades.EntidadesERP
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.DocumentosEletronicos
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Compras.Licitacoes

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    Private Sub Relatorio_Layout3()
        '*********** RELATORIO LAYOUT 3

        Try

            ' Status 5 blocks printing; the Text is compared to a number through implicit
            ' conversion, so non-numeric text raises an error that ends in the Catch block.
            If Me.ed_Status.Text = 5 Then 'Ordem de Compra Reprova.
                MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra Reprovada. Impossível Imprimir!"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' An order without a numeric code is saved first; if saving still leaves no code,
            ' printing stops, since the report filter and status update need the code.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' For a saved order, the save prompt appears only when the user may alter records
                ' and the form is in edit mode; answering No prints the stored data, not the
                ' unsaved edits.
                If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then 'Usuário Tem Permissão para Salvar Alterações no Registro Atual
                    If Not Me.btn_Editar.Enabled Then 'Está Editando Atualmente
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' X stays empty when printing without authorization is allowed, and an empty X later
            ' prevents the status update.
            Dim X As String = ""
            Dim X_Atualiza_Status As String
            If Not Me.X_Impressao_Sem_Autorizacao Then 'Solicita Autorização

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Solicita Autorização."
                Application.DoEvents()

                ' An empty result, meaning no configuration value for this company and branch,
                ' skips the authorization requirement and counts as authorized.
                X = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SOLICITA_AUTORIZAR_ORDEM_COMPRA", "TBL_CONFIGURACOES_COMPRAS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & CLng(Me.txt_Filial.Text), "", "")
                If X <> "" Then
                    If X Then
                        ' A filled authorizing-user label means the order was already authorized,
                        ' so no prompt is shown.
                        If Trim(Me.lbl_Usuario_Autorizou.Text) = "" Then

                            If MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra não Autorizada?") & vbCrLf & vbCrLf &
                                           CorrigirMensagemConformeRamoAtividade("DESEJA AUTORIZAR ORDEM DE COMPRA?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                Variaveis.frm_Chamou = Me.Name
                                ' The authorization form learns the caller from frm_Chamou, and
                                ' the result is read from Variaveis.X_Autorizou_Credito right
                                ' after it returns.
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If Variaveis.X_Autorizou_Credito Then
                                    Variaveis.Codigo_Pesquisado = Me.lbl_Cod.Text
                                    ' Reloads the current order the same way Cancelar does, so the
                                    ' form shows the stored authorization.
                                    Call Localizar()
                                End If
                            Else
                                Variaveis.X_Autorizou_Credito = False
                            End If
                        Else
                            Variaveis.X_Autorizou_Credito = True
                        End If
                    Else
                        Variaveis.X_Autorizou_Credito = True
                    End If
                    ' Declining the prompt or a refused authorization ends printing here, before
                    ' the value-limit check.
                    If Not Variaveis.X_Autorizou_Credito Then
                        Exit Sub
                    End If
                Else
                    Variaveis.X_Autorizou_Credito = True
                End If

                '************************************ Verifica se Solicita Autorização Se Valor for Maior que o Permitido para o Usuário ***************************************************************
                Dim X2 As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_ORDEM_COMPRA",
                                                      "TBL_USUARIOS",
                                                      "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario,
                                                      "", "")
                ' A missing or non-numeric limit becomes 0, which means the user has no limit; for
                ' example, a limit of 1000 with a total of 1500 asks for authorization, while a
                ' total of 800 passes.
                If Not IsNumeric(X2) Then X2 = 0
                If X2 > 0 Then 'Usuário Tem Limite de Credito
                    If Trim(Me.lbl_Usuario_Autorizou.Text) = "" Then
                        If CDbl(Me.ed_VlTotal.Text) > CDbl(X2) Then

                            If MsgBox(CorrigirMensagemConformeRamoAtividade("Valor da Ordem de Compra Maior que o") & vbCrLf &
                                           "Limite Permitido para o Usuário Atual." & vbCrLf & vbCrLf &
                                           "DESEJA AUTORIZAR VALOR?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                ' The "_Valor_Limite" suffix lets the authorization form tell a
                                ' value-limit request from the general authorization request.
                                Variaveis.frm_Chamou = Me.Name & "_Valor_Limite"
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If Variaveis.X_Autorizou_Credito Then
                                    Variaveis.Codigo_Pesquisado = Me.lbl_Cod.Text
                                    Call Localizar()
                                End If
                            Else
                                Variaveis.X_Autorizou_Credito = False
                            End If
                        Else
                            Variaveis.X_Autorizou_Credito = True
                        End If
                    Else
                        Variaveis.X_Autorizou_Credito = True
                    End If
                Else
                    Variaveis.X_Autorizou_Credito = True
                End If
            Else
                Variaveis.X_Autorizou_Credito = True
            End If

            ' A refusal in either check leaves without changing the status or printing.
            If Not Variaveis.X_Autorizou_Credito Then
                Exit Sub
            End If

            '********* Verifica se Atualiza Status
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Status."
            Application.DoEvents()

            X_Atualiza_Status = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA", "TBL_CONFIGURACOES_COMPRAS", "CD_FILIAL = " & CLng(Me.txt_Filial.Text) & " AND CD_EMPRESA  = " & Variaveis.Codigo_Empresa, "", "")
            If X_Atualiza_Status <> "" Then
                If X_Atualiza_Status Then
                    ' Status becomes 2 only when it is not 2 already and the authorization setting
                    ' was read; for example, with X empty the status is left as it is; once at 2,
                    ' Alterar refuses further edits.
                    If Me.ed_Status.Text <> 2 And X <> "" Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status."
                        Application.DoEvents()
                        ' The code concatenated into the UPDATE was confirmed numeric at the start
                        ' of the method.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS = 2 WHERE CD_ORDEM_COMPRA = " & Me.lbl_Cod.Text)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print configuration form is shown before the report is built.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Variaveis.frm_Chamou = Me.Name

            ' The selection formula restricts the report to this order; code 123 gives
            ' "{SEL_COMPRAS_ORDEM_COMPRA.CD_ORDEM_COMPRA} = 123".
            Variaveis.Ds_Formula_Relatorio = "{SEL_COMPRAS_ORDEM_COMPRA.CD_ORDEM_COMPRA} = " & Me.lbl_Cod.Text

            Call Centra_Relatorio("rel_Ordem_Compra_Layout3.lay", "DADOS DA ORDEM DE COMPRA.", "Relatório de Ordem de Compra Layout 3", Nothing, "", 0)

        Catch ex As Exception
            ' Any error is reported with the method name and form name and ends the method without
            ' printing.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Alterar()
        Try

            ' Status 2 marks the order as finalized or invoiced, which blocks every change
            ' regardless of permissions.
            If Me.ed_Status.Text = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & Me.lbl_Cod.Text & " FINALIZADA OU FATURADA." & vbCr &
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                ' Authorized orders go through extra checks; when X_Permite_Alterar_OC_Autorizada
                ' is True they are skipped entirely.
                If Trim(Me.lbl_Usuario_Autorizou.Text) <> "" Then
                    If Me.X_Permite_Alterar_OC_Autorizada = False Then
                        ' With both permission flags False, changing an authorized order is
                        ' refused outright; the per-user flag only allows asking for a new
                        ' authorization.
                        If Me.X_Permite_Alterar_OC_Autorizada_Usuario = False Then
                            MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra Autorizada!") & vbCrLf & vbCrLf &
                                    CorrigirMensagemConformeRamoAtividade("NÃO É PERMITIDO FAZER ALTERAÇÕES DA ORDEM DE COMPRA!"),
                                    MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        Else
                            If MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra Autorizada!") & vbCrLf & vbCrLf &
                                       CorrigirMensagemConformeRamoAtividade("DESEJA AUTORIZAR ALTERAÇÕES DA ORDEM DE COMPRA?"),
                                       MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Variaveis.frm_Chamou = Me.Name
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            Else
                                Variaveis.X_Autorizou_Credito = False
                            End If

                            ' Answering No and a refused authorization both reach this message and
                            ' abort editing.
                            If Variaveis.X_Autorizou_Credito = False Then
                                MsgBox("Atenção... Lançamento Nr. " & Me.lbl_Cod.Text & " Encontra-se AUTORIZADO." & vbCr &
                                       "IMPOSSÍVEL FAZER ALTERAÇÕES.",
                                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' A disabled edit button means editing is already active or not allowed, so nothing
            ' more happens.
            If Not Me.btn_Editar.Enabled Then Exit Sub ' Sai Fora Se o Botão Modificar Estiver Desabilitado

            ' The registration date is passed so the helper can decide whether the record is still
            ' open to changes.
            If Not Verifica_Dias_Alterar_Dados(Me, Me.lbl_DtCadastro.Text) Then
                Exit Sub
            End If

            ' Mode 3 switches the buttons to editing; Cancelar uses mode 1 to reset them for an
            ' unsaved record.
            Call Controla_Botoes(3)

            If Me.txt_Codigo.Enabled Then Me.txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Cancelar()
        Try

            ' A saved order is reloaded from the database, discarding unsaved edits; an unsaved
            ' new order is cleared instead.
            If IsNumeric(Me.lbl_Cod.Text) Then
                Variaveis.Codigo_Pesquisado = Me.lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()

        Try
            ' Deletion runs only when the delete button is enabled.
            If Not Me.btn_Excluir.Enabled Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A numeric code means the order exists in the database; otherwise only the unsaved
            ' entry on screen is discarded.
            If IsNumeric(Me.lbl_Cod.Text) Then
                ' The default button is No, so pressing Enter does not delete.
                If MsgBox(CorrigirMensagemConformeRamoAtividade("Confirma Exclusão da Ordem de Compra Número : ") & Me.lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Loading_Inicia(False)

                    ' Child rows (department permissions, items, installments, import
                    ' pre-calculation) are deleted first and the order header last, so no
                    ' remaining row points at a removed order.
                    Call Deleta_RegTabela("TBL_ORDEM_COMPRA_PERMISSAO_DEPARTAMENTO",
                                          "CD_ORDEM_COMPRA",
                                          Me.lbl_Cod.Text)
                    Call Deleta_RegTabela("TBL_COMPRAS_ORDEM_COMPRA_ITENS",
                                          "CD_ORDEM_COMPRA",
                                          Me.lbl_Cod.Text)
                    Call Deleta_RegTabela("TBL_COMPRAS_ORDEM_COMPRA_PARCELAS",
                                          "CD_ORDEM_COMPRA",
                                          Me.lbl_Cod.Text)
                    Call Deleta_Dados("TBL_PRE_CALCULO_IMPORTACAO", "(CD_ORDEM_COMPRA = " & Me.lbl_Cod.Text & ")")
                    Call Deleta_Dados("TBL_COMPRAS_ORDEM_COMPRA", "(CD_ORDEM_COMPRA = " & Me.lbl_Cod.Text & ")")
                Else
                    Exit Sub
                End If
            Else
                ' Answering No keeps the unsaved entry; Yes falls through to clear the form.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            'Limpa Informações do Form
            Call Novo(2)

            ' Focus returns to the code field so the user can look up or start another order.
            If Me.txt_Codigo.Enabled Then Me.txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
