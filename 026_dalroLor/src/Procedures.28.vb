' Moves a requisition forward or back along the company's status workflow in
' TBL_EMPRESAS_FLUXOGRAMA_SITUACOES, where each status row carries an ordinal CD_ITEM. Both
' functions take the same path: check that the company has workflow rows, map the current status
' to its item, ask the user to confirm, write the new CD_STATUS_SITUACAO to TBL_REQUISICAO through
' CnBanco, record the change in TBL_LOG through CnBanco_Log when X_Database_Log is set, and read
' the new description back from SEL_ORCAMENTOS to show it. They share module-level state:
' Codigo_Empresa, Codigo_Usuario, the frm_Principal status bar and both connections. Exceptions go
' to Trata_Erros, and the function then returns False.
Imports Microsoft.VisualBasic.ApplicationServices

Imports Microsoft.Office.Interop.Word

Imports System.Net.Mail
Imports System.Net.Mime
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Security
Imports Mivorio.Utilitarios
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports Mivorio.Criptografia
Imports Mivorio.Empresarial.DBO
Imports Microsoft.VisualBasic
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.Enum
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports FRM = Mivorio.Empresarial.BD.Formularios

Partial Module Procedures
    ''' <summary>
    ''' Returns True only after the UPDATE and the read-back have both run. It returns False when
    ''' the company has no workflow, when the user answers No, when the requisition is already at
    ''' the final step, when no next status can be found, or on an error. The Exit Function paths
    ''' also return False, because that is the function's default value.
    ''' </summary>
    Public Function Atualiza_Situacao_Requisicao(Cod_Orcamento As Int64, Cod_Status As Int64, Ds_Cliente As String, Ds_Form As String) As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Fluxograma de Situações."
            ' DoEvents lets the status bar text repaint before the following blocking database
            ' call. The same pairing is used before each step below.
            System.Windows.Forms.Application.DoEvents()

            ' With no workflow rows for the company there is no next step, so nothing is changed
            ' and no message is shown.
            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then Return False

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Situações de da Requisição."
            System.Windows.Forms.Application.DoEvents()

            ' A status that is not in the workflow gives a non-numeric result, which is turned
            ' into 0. The next-status lookup then asks for item 1.
            Dim Item As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_STATUS  = " & Cod_Status, "", "")
            If Not IsNumeric(Item) Then Item = "0"

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma da Requisição."
            System.Windows.Forms.Application.DoEvents()

            ' The last item that may still be advanced is the row count minus one, and the Integer
            ' is converted to String here. For example, 5 workflow rows give "4", so a requisition
            ' at item 4 is blocked as ready for invoicing.
            Dim Item_Finalizacao As String = Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) - 1

            ' A workflow with a single row would give 0 here, so the value is raised to 1 and item
            ' 1 then counts as the final step.
            If Item_Finalizacao = "0" Then Item_Finalizacao = "1"

            ' Both values are strings, so they are converted to numbers first. Otherwise "10" and
            ' "10.0" would not be equal.
            If CDbl(Item) = CDbl(Item_Finalizacao) Then
                MsgBox("A da Requisição atual está Pronto para Faturamento." & vbNewLine &
                       "Não é Possível Alterar a Situação." & vbNewLine &
                       "Clique no Botão Faturar para Continuar o Processo.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Function
            Else
                If MsgBox("Confirma Atualizar Status da Requisição Nr.: " & Cod_Orcamento & "?" & vbNewLine & vbNewLine &
                          "CLIENTE: " & Ds_Cliente, vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Return False
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Próximo Status do Fluxograma."
            System.Windows.Forms.Application.DoEvents()

            ' Item is a string, but + with a numeric operand adds the two as numbers. For example,
            ' "2" + 1 gives 3, so this reads the CD_STATUS of item 3.
            Dim Id_Status_Situacao As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & Item + 1, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Verificando Status Situação da Forma de Pagamento."
            System.Windows.Forms.Application.DoEvents()

            ' When the requisition's row in SEL_ORCAMENTOS has a numeric payment-form workflow
            ' status, that status replaces the workflow's next step.
            Dim Id_Status_Situacao_Forma_Pagto As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "CD_STATUS_SITUACAO_FLUXOGRAMA_ORCAMENTOS", "SEL_ORCAMENTOS", "CD_REQUISICAO = " & Cod_Orcamento, "", "")
            If IsNumeric(Id_Status_Situacao_Forma_Pagto) Then
                Id_Status_Situacao = Id_Status_Situacao_Forma_Pagto
            End If

            ' Past the last workflow step there is no next status to write.
            If Not IsNumeric(Id_Status_Situacao) Then
                MsgBox("A da Requisição atual está Pronto para Faturamento." & vbNewLine &
                       "Não é Possível Alterar a Situação." & vbNewLine &
                       "Clique no Botão Faturar para Continuar o Processo.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Requisição."
            System.Windows.Forms.Application.DoEvents()

            ' The values are concatenated straight into the SQL. Id_Status_Situacao has just been
            ' checked as numeric, and Cod_Orcamento is an Int64.
            CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS_SITUACAO = " & Id_Status_Situacao & " WHERE CD_REQUISICAO = " & Cod_Orcamento)

            ' The UPDATE has already run at this point, so a missing log database only shows a
            ' warning. The status change is kept.
            If Not X_Database_Log Then
                Call MsgBox("Banco de Dados de Log não Localizado!" & vbNewLine & "[Contate o Administrador do Sistema].", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                System.Windows.Forms.Application.DoEvents()

                Dim Cd_Form As String = ""

                frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                System.Windows.Forms.Application.DoEvents()

                ' The form code is looked up by the name 'frm_Orcamentos'. If no numeric code
                ' comes back, no log row is written.
                Cd_Form = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Orcamentos'", "", "")

                If IsNumeric(Cd_Form) Then
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                    System.Windows.Forms.Application.DoEvents()

                    ' The log row stores the new status as the current value and Cod_Status as the
                    ' previous one, keyed by the requisition number. Single quotes in the login
                    ' text are doubled so the SQL string literal stays intact.
                    CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " &
                                        "(    CD_USUARIO, " &
                                        "            CD_CHAVE_TABELA, " &
                                        "      CD_FORMULARIO, " &
                                        "      DS_FORMULARIO, " &
                                        "    DS_NOMEFORM, " &
                                        "            DT_LOG, " &
                                        "     DS_CAMPO, " &
                                        "        DS_DADOS_ATUAIS, " &
                                        "             DS_DADOS_ANTERIORES, " &
                                        " DS_TABELA, " &
                                        "             DS_LOGIN" &
                                        ")" &
                                        "VALUES   " &
                                        "                (" & Codigo_Usuario & ", " &
                                                          Cod_Orcamento & ", " &
                                                          Cd_Form & ", " &
                                                          "'frm_Requisicao', " &
                                                          "'Emissão de Requisiçaõ', " &
                                                          "GETDATE(), " &
                                                          "'txt_Status', " &
                                                          "'" & Id_Status_Situacao & "', " &
                                                                "'" & Cod_Status & "', " &
                                                               "    " &
                                                          "'TBL_REQUISICAO', " &
                                                          "'" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
                End If
            End If


            frm_Principal.st_Status.Text = "Aguarde... Buscando Situação da Requisição."
            System.Windows.Forms.Application.DoEvents()

            ' The description is read from the view after the UPDATE, so the message shows the
            ' name of the status that was actually stored.
            Dim Ds_Novo_Status_Atualizado As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "DS_STATUS_SITUACAO", "SEL_ORCAMENTOS", "CD_REQUISICAO = " & Cod_Orcamento, "", "")

            Call MsgBox("Situação da Requisição Atualizada com Sucesso." & vbNewLine & "Situação Atual: " & Ds_Novo_Status_Atualizado, vbInformation + vbOKOnly, My.Application.Info.Title)

            Return True

        Catch ex As Exception

            ' Any exception, including one in the logging or read-back steps after the UPDATE has
            ' run, ends here. The function then returns its default value, False.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)

        End Try
    End Function
    ''' <summary>
    ''' Moves the requisition back to the status at workflow item 1, not to the item just before the
    ''' current one. Returns True after the UPDATE and the read-back. It returns False when there is
    ''' no workflow, when the current item is 1 or unknown, when the user answers No, or on an
    ''' error.
    ''' </summary>
    Public Function Voltar_Situacao_Requisicao(Cod_Orcamento As Int64, Cod_Status As Int64, Ds_Cliente As String, Ds_Form As String) As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Fluxograma de Situações."
            System.Windows.Forms.Application.DoEvents()

            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then Return False

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Situações de Requisição."
            System.Windows.Forms.Application.DoEvents()

            Dim Item As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_STATUS  = " & Cod_Status, "", "")
            ' An unknown status becomes 0, which the guard below then rejects.
            If Not IsNumeric(Item) Then Item = 0

            ' Only items above 1 can go back. For example, a requisition at item 3 passes this
            ' check, while one at item 1 or with an unknown status is refused.
            If Item <= 1 Then
                Call MsgBox("Não é Possível Voltar o Status da Requisição Atual!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Return False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Requisição."
            System.Windows.Forms.Application.DoEvents()

            ' The filter asks only for CD_ITEM = 1, so when that row exists the result is 1. When
            ' it is missing, the default below also gives 1.
            Dim Item_Finalizacao As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = 1", "", "")
            If Not IsNumeric(Item_Finalizacao) Then Item_Finalizacao = 1

            ' A value of zero or below skips the confirmation and the UPDATE, and falls through to
            ' the failure message at the end.
            If Item_Finalizacao <= 0 Then
                'Não Faz Nada
            Else
                If MsgBox("Confirma Voltar a Situação da Requisição Nr.: " & Cod_Orcamento & "?" & vbNewLine & vbNewLine &
                           "CLIENTE: " & Ds_Cliente, vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Return False
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação da Requisição."
                System.Windows.Forms.Application.DoEvents()

                ' The target status is the CD_STATUS of the item held in Item_Finalizacao. CDbl
                ' turns that string into a number for the filter.
                Dim Id_Status_Situacao As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & CDbl(Item_Finalizacao), "", "")

                CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS_SITUACAO = " & Id_Status_Situacao & " WHERE CD_REQUISICAO = " & Cod_Orcamento)

                ' As in the forward move, the UPDATE is already done here, so a missing log
                ' database only warns the user.
                If Not X_Database_Log Then
                    Call MsgBox("Banco de Dados de Log não Localizado!" & vbNewLine & "[Contate o Administrador do Sistema].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Cd_Form As String = ""

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                    System.Windows.Forms.Application.DoEvents()

                    Cd_Form = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Orcamentos'", "", "")

                    If IsNumeric(Cd_Form) Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                        System.Windows.Forms.Application.DoEvents()

                        ' The log row has the same layout as in the forward move: the new status
                        ' is stored as the current value and the status before rollback as the
                        ' previous one.
                        CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " &
                        "(    CD_USUARIO, " &
                        "            CD_CHAVE_TABELA, " &
                        "      CD_FORMULARIO, " &
                        "      DS_FORMULARIO, " &
                        "    DS_NOMEFORM, " &
                        "               DT_LOG, " &
                        "     DS_CAMPO, " &
                        "        DS_DADOS_ATUAIS, " &
                        "              DS_DADOS_ANTERIORES, " &
                        " DS_TABELA, " &
                        "             DS_LOGIN" &
                        ")" &
                        "VALUES   " &
                        "                (" & Codigo_Usuario & ", " &
                                          Cod_Orcamento & ", " &
                                          Cd_Form & ", " &
                                          "'frm_Requisicao', " &
                                          "'Emissão de da Requisição', " &
                                          "GETDATE(), " &
                                          "'txt_Status', " &
                                          "'" & Id_Status_Situacao & "', " &
                                                "'" & Cod_Status & "', " &
                                                "    " &
                                          "'TBL_REQUISICAO', " &
                                          "'" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
                    End If
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Status da Requisição."
                System.Windows.Forms.Application.DoEvents()

                ' The new description is read back from SEL_ORCAMENTOS after the UPDATE, so the
                ' message shows the status now stored.
                Dim Ds_Novo_Status_Atualizado As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "DS_STATUS_SITUACAO", "SEL_ORCAMENTOS", "CD_REQUISICAO = " & Cod_Orcamento, "", "")

                Call MsgBox("Status da Requisição Atualizado com Sucesso." & vbNewLine & "Status Atual: " & Ds_Novo_Status_Atualizado, vbInformation + vbOKOnly, My.Application.Info.Title)

                Return True

            End If

            ' Only reached when Item_Finalizacao is zero or below. Every other path has already
            ' returned.
            Call MsgBox("NÃO FOI POSSÍVEL ATUALIZARA A SITUAÇÃO DA REQUISIÇÃO!", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return False

        Catch ex As Exception

            ' The exception is reported with this method's name. The function then returns False,
            ' even if the UPDATE has already run.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)

        End Try
    End Function



End Module
