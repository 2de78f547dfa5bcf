' Generates bank payment slips for the titles ticked in the grid, exports each slip to a PDF and
' opens an e-mail form for each launch with its slips attached. Relatorio_Por_Email first checks
' the agreement, nosso número and copy-count boxes and clears this user's TMP_BOLETOS rows. For
' each ticked row it then calls jalneMex.Boleto.Gerar_Boleto_Bancario inside its own transaction
' and writes the returned number back to the form. It stops if TMP_BOLETOS holds a repeated
' agreement and nosso número pair; otherwise it renders each slip through Centra_Relatorio and
' groups the slips by CD_LANCAMENTO into Email objects kept in Lista_Email. Shared values such as
' CnBanco, Codigo_Usuario, frm_Chamou, Ds_Formula_Relatorio and Quantidade_Boletos_Enviar are read
' and written along the way, and X_ReImpressao_Click copies two option check boxes into
' ImprimirBoletos.
#Region "Diretivas do Compilador"
Option Explicit On
#End Region

Imports System
Imports System.Data.OleDb

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Resources
Imports System.ComponentModel
Imports System.Reflection

Imports ADODB
Imports System.Runtime.InteropServices
Imports CrystalDecisions.CrystalReports.Engine

Imports Mivorio.Empresarial
Imports dalroLor.Validacao
Imports Mivorio.Empresarial.Imagens
Imports Mivorio.Empresarial.Utilitarios
Imports dalroLor.Procedimentos
Imports dalroLor.Funcoes
Imports dalroLor.ConexaoBd
Imports dalroLor.Filtros
Imports dalroLor.Variaveis
Imports Mivorio.SuporteOnline.Diagnostico


Partial Public Class frm_Financeiro_Boletos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole collective flow in one pass: validate inputs, generate a slip per ticked row,
    ''' refuse duplicate nosso números, export each slip to PDF and open the e-mail forms. Each
    ''' failing step ends the method early.
    ''' </summary>
    Private Sub Relatorio_Por_Email()
        Dim X_Anexo As String = ""
        Dim X_Email_Financeiro As String = ""
        Dim X_Cod_Lancamento_Anterior As String = ""
        Dim X_CodigoBoleto As String = ""
        Dim X_Vencimento As Date
        Dim X_Documento As String = ""
        Dim X_CB As String = ""
        Dim X_NossoNumero As String = ""
        Dim X_Parcela As String = ""
        Dim X_Clientes As String
        Dim X_Email_Enviar As New Email
        Dim X_Gerar_Boleto_Convenio As String = ""
        Dim X_Nosso_Numero As String = ""

        ' The module-level return values are reset before any work starts, so values left by an
        ' earlier run are not seen by the forms opened later. In this method
        ' X_Envio_Coletivo_Boleto is only ever set to False.
        X_Envio_Coletivo_Boleto = False
        Ds_Retorno_Completo_Boleto = ""
        Cod_Retorno_Boleto = 0

        Try
            ' An empty grid ends the method silently, before any validation or database change.
            If dgv_Titulos.RowCount <= 0 Then Exit Sub

            ' The three checks only flag their boxes through the shared ErrorProvider. The
            ' decision to stop is taken once afterwards, so every missing field is marked
            ' together.
            If Not IsNumeric(txt_Convenio.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_NrNosso_Numero.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrNosso_Numero, "O Nosso Número é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_NrCopias.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCopias, "O Número de Cópias é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Verifica Se Existe Campo Obrigatório a Ser Preenchido
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' The method warns, moves focus to a flagged control and leaves before the
                ' temporary table is cleared or any slip is generated.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The DELETE that follows is limited to this user's CD_USUARIO, so rows belonging to
            ' other users stay in TMP_BOLETOS. The duplicate check and the e-mail loop later read
            ' only this user's rows.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            'Remove Registros Anteriores
            CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Codigo_Usuario, Missing.Value)

            Dim X_Selecionado As Boolean = False
            Dim X_Indice As Integer = 0
            Ds_Formula_Relatorio = ""

            ' The connection object carries the main form's status bar, error provider, database
            ' connections, company, branch, user and report server names. This lets the slip
            ' generator act in the same session as this form. It is filled completely before the
            ' Boleto is built from it.
            Dim fConexao As New jalneMex.Conexao
            fConexao.Ds_Usuario = frm_Principal.st_Usuario.Text
            fConexao.Ds_Periodo = frm_Principal.st_Periodo.Text
            fConexao.Ds_UF = frm_Principal.st_UF.Text
            fConexao.st_Status_Principal = frm_Principal.st_Status
            fConexao.Tag_Exportacao = ""
            fConexao.frm_Pai_Principal = frm_Principal
            fConexao.CnBanco_Principal = CnBanco
            fConexao.CnBanco_Log_Principal = CnBanco_Log
            fConexao.X_Database_Log_Principal = X_Database_Log
            fConexao.Codigo_Empresa_Principal = Codigo_Empresa
            fConexao.Codigo_Filial_Principal = Codigo_Filial
            fConexao.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
            fConexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
            fConexao.img_Menus_Principal = frm_Principal.img_Menus
            fConexao.sta_Menu_Principal = frm_Principal.sta_Menu
            fConexao.Loading_Principal = frm_Principal.Loading
            fConexao.User_DB_Principal = User_DB
            fConexao.Senha_DB_Principal = Senha_DB
            fConexao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
            fConexao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
            fConexao.frm_Chamou_Principal = frm_Chamou
            Dim fBoleto As New jalneMex.Boleto(fConexao)

            ' EndEdit commits a pending edit in the current cell, so a box just ticked in X_GERAR
            ' is read with its new value by the loops below.
            If (dgv_Titulos.IsCurrentCellDirty Or Ds_Boletos.HasChanges) Then
                dgv_Titulos.EndEdit()
                Dim cb As New OleDbCommandBuilder(Dt_Adapter)
                Dim Alteracoes As DataTable = Ds_Boletos.Tables(0).GetChanges()
            End If

            'Não Exigir Teste Nosso_Numero
            Try

                ' When the nosso número box is disabled, the agreement box's Validating handler is
                ' invoked directly with a fresh CancelEventArgs. This makes its handling of the
                ' agreement code run before any slip is generated.
                If Not txt_NrNosso_Numero.Enabled Then
                    If IsNumeric(txt_Convenio.Text) Then
                        Dim e As New System.ComponentModel.CancelEventArgs()
                        txt_Convenio_Validating(Me, e)
                        Application.DoEvents()
                    End If
                End If

                ' The agreement's DT_ATUALIZACAO is stamped with the server time before the first
                ' Transacao_Iniciar call, so this update does not depend on any slip succeeding.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Data Atualização Convênio."
                Application.DoEvents()
                'Atualizar Informação
                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET DT_ATUALIZACAO = GETDATE() WHERE CD_CONVENIO = " & txt_Convenio.Text, Missing.Value)

                'Busca Parcelas Selecionadas na Clausura.
                For X_Indice = 0 To dgv_Titulos.RowCount - 1
                    ' Only rows whose X_GERAR cell is not DBNull and equals 1 are processed;
                    ' unticked or null rows are skipped.
                    If Not IsDBNull(dgv_Titulos.Rows(X_Indice).Cells("X_GERAR").Value) Then
                        If dgv_Titulos.Rows(X_Indice).Cells("X_GERAR").Value = 1 Then

                            Dim Rst_Selecao_Boletos As New Recordset

                            With Rst_Selecao_Boletos
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With

                            ' The left join keeps the temporary row even when its CD_CONVENIO has
                            ' no match among the agreements; NR_NOSSO_NUMERO_INI is then null. The
                            ' row is located by the launch and installment of the grid row.
                            Dim st_SQL_Selecao_Boletos As String = String.Format("SELECT TMP_FINANCEIRO_BOLETOS_IMPRESSAO_COLETIVA.*, NR_NOSSO_NUMERO_INI, TMP_FINANCEIRO_BOLETOS_IMPRESSAO_COLETIVA.CD_CONVENIO 
                                            FROM TMP_FINANCEIRO_BOLETOS_IMPRESSAO_COLETIVA
                                            LEFT JOIN TBL_FINANCEIRO_BOLETOS_CONVENIOS on TBL_FINANCEIRO_BOLETOS_CONVENIOS.CD_CONVENIO = TMP_FINANCEIRO_BOLETOS_IMPRESSAO_COLETIVA.CD_CONVENIO
                                            WHERE CD_LANCAMENTO =  {0} AND NR_PARCELA = {1}", dgv_Titulos.Rows(X_Indice).Cells("CD_LANCAMENTO").Value, dgv_Titulos.Rows(X_Indice).Cells("NR_PARCELA").Value)

                            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Selecao_Boletos, st_SQL_Selecao_Boletos)
                            st_SQL_Selecao_Boletos = String.Empty

                            Try
                            If Rst_Selecao_Boletos.RecordCount > 0 Then

                                ' A row without its own agreement uses the agreement and nosso
                                ' número typed on the form. Otherwise the row's agreement and that
                                ' agreement's NR_NOSSO_NUMERO_INI are used. For example, a row
                                ' with an empty CD_CONVENIO and form values 12 and 500 is
                                ' generated under agreement 12, starting from 500.
                                If Rst_Selecao_Boletos.Fields("CD_CONVENIO").Value.ToString = "" Then
                                    X_Nosso_Numero = txt_NrNosso_Numero.Text
                                    X_Gerar_Boleto_Convenio = txt_Convenio.Text
                                Else
                                    X_Nosso_Numero = Rst_Selecao_Boletos.Fields("NR_NOSSO_NUMERO_INI").Value.ToString
                                    X_Gerar_Boleto_Convenio = Rst_Selecao_Boletos.Fields("CD_CONVENIO").Value.ToString
                                End If

                                ' Each slip gets its own transaction, so slips finalized on
                                ' earlier rows stay committed if a later one fails. If the
                                ' transaction cannot start, the method ends and the Finally block
                                ' still runs.
                                If Transacao_Iniciar(Me) = False Then
                                    Exit Sub
                                End If

                                ' The two calls differ only in the fourth argument, which follows
                                ' the X_Novo check box. Everything else, including the copy count
                                ' from txt_NrCopias, is identical.
                                If X_Novo.Checked Then

                                    'Aumentar nrNossoNumero e Registrar Valor Novo no Convênio.
                                    X_Nosso_Numero = fBoleto.Gerar_Boleto_Bancario(X_Gerar_Boleto_Convenio, X_Nosso_Numero, txt_NrCopias.Text, True, False, Me.Name, dgv_Titulos.Rows(X_Indice).Cells("CD_LANCAMENTO").Value, dgv_Titulos.Rows(X_Indice).Cells("NR_PARCELA").Value, False, False, "")
                                Else
                                    X_Nosso_Numero = fBoleto.Gerar_Boleto_Bancario(X_Gerar_Boleto_Convenio, X_Nosso_Numero, txt_NrCopias.Text, False, False, Me.Name, dgv_Titulos.Rows(X_Indice).Cells("CD_LANCAMENTO").Value, dgv_Titulos.Rows(X_Indice).Cells("NR_PARCELA").Value, False, False, "")
                                End If

                                ' The returned number is shown on the form only when the slip used
                                ' the form's agreement. The next row without its own agreement
                                ' therefore starts from the updated value.
                                If X_Gerar_Boleto_Convenio = txt_Convenio.Text Then
                                    txt_NrNosso_Numero.Text = X_Nosso_Numero
                                End If

                                ' A non-numeric value in the box is forced to -1 so the negative
                                ' test below treats it as a failed generation. That test reads the
                                ' box, which holds the returned number only when the row used the
                                ' form's agreement.
                                If Not IsNumeric(txt_NrNosso_Numero.Text) Then
                                    txt_NrNosso_Numero.Text = "-1"
                                End If

                                ' A negative value cancels the current transaction, reports an
                                ' inconsistency and stops the whole run. Later ticked rows are
                                ' left unprocessed and the e-mail stage is skipped.
                                If txt_NrNosso_Numero.Text < 0 Then
                                    Call Transacao_Cancelar(Me)
                                    MsgBox("ATENÇÃO..." & vbCrLf & "Ocorreu um Inconsistência na Geração do Boleto!" & vbCrLf & "Por Favor Tente Novamente.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If

                                If Transacao_Finalizar(Me) = False Then
                                    Exit Sub
                                End If

                                ' The form's binding source moves forward one position each time a
                                ' slip is generated.
                                Bs_Boletos.MoveNext()

                                Rst_Selecao_Boletos.Close()
                                Rst_Selecao_Boletos = Nothing

                            End If
                            Finally
                                ' The Finally block runs on every exit from this block, including
                                ' the Exit Sub statements above, so Fechar_Recordset is always
                                ' reached.
                                Fechar_Recordset(Rst_Selecao_Boletos)
                            End Try

                        End If
                    End If
                Next

            Catch Ex As Exception
                ' Any exception during generation cancels the open transaction. An error raised by
                ' the cancel itself is swallowed so that the original message is the one reported.
                Try
                    Call Transacao_Cancelar(Me)
                Catch exc As Exception

                End Try

                Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                Exit Sub
            End Try

            ' This second pass over the grid only decides whether anything was ticked. AndAlso
            ' keeps the equality test from running on a DBNull cell.
            For X_Indice = 0 To dgv_Titulos.RowCount - 1
                If Not IsDBNull(dgv_Titulos.Rows(X_Indice).Cells("X_GERAR").Value) AndAlso dgv_Titulos.Rows(X_Indice).Cells("X_GERAR").Value = 1 Then
                    X_Selecionado = True
                End If
            Next

            If X_Selecionado = True Then

                Dim Rst_Boletos As New Recordset
                Dim St_SQL As String = ""

                'Remover os Título Duplicados
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Títulos Duplicados."
                Application.DoEvents()

                With Rst_Boletos
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The query groups this user's TMP_BOLETOS rows by agreement and nosso número,
                    ' ignoring '0' and null numbers, and returns each pair that appears more than
                    ' once. For example, two rows with agreement 12 and nosso número 501 yield one
                    ' line with NR_TOTAL 2.
                    St_SQL = "SELECT NR_CONVENIO, NR_NOSSONUMERO, COUNT(NR_NOSSONUMERO) AS NR_TOTAL FROM DBO.TMP_BOLETOS WHERE (NR_NOSSONUMERO <> '0') AND (NR_NOSSONUMERO IS NOT NULL) AND (CD_USUARIO = " & Codigo_Usuario & ") GROUP BY NR_CONVENIO, NR_NOSSONUMERO HAVING COUNT(NR_NOSSONUMERO) > 1"
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Boletos, St_SQL)
                    St_SQL = String.Empty

                    ' Any duplicate pair puts every offending number and its count into one
                    ' message, and the method ends before any PDF or e-mail is produced.
                    If .RecordCount > 0 Then
                        Dim X_Mensagem_Retorno As String = ""

                        Do While .EOF = False
                            X_Mensagem_Retorno &= "Nosso Número: " & .Fields("NR_NOSSONUMERO").Value & "  -  Quantidade: " & .Fields("NR_TOTAL").Value & vbCrLf
                            .MoveNext()
                        Loop

                        MsgBox("EXISTEM TÍTULOS COM NOSSO NÚMERO DUPLICADO!" & vbCrLf &
                           "VERIFIQUE OS LANÇAMENTOS ABAIXO SELECIONADOS:" & vbCrLf & vbCrLf &
                           X_Mensagem_Retorno, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        .Close()
                        Rst_Boletos = Nothing
                        Exit Sub
                    End If
                    .Close()
                    Rst_Boletos = Nothing
                End With

                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()

                ' These shared values are set before the report is run below.
                Imp_Estilo = 1
                frm_Chamou = Me.Name

                'Atualizando Dados de Representante, Avalista, Cedente.
                CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & txt_Convenio.Text & "," & Variaveis.Codigo_Usuario, Missing.Value)

                Dim Rst_Lista_Boleto As New Recordset
                With Rst_Lista_Boleto
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Ordering by CD_LANCAMENTO and then NR_PARCELA places the rows of each launch
                    ' next to each other. The loop below depends on that to group them into one
                    ' e-mail.
                    St_SQL = "SELECT * FROM TMP_BOLETOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " ORDER BY CD_LANCAMENTO, NR_PARCELA"
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Lista_Boleto, St_SQL)

                    Try

                    ' With no rows, Lista_Email is not recreated and no e-mail form is opened.
                    If .RecordCount > 0 Then
                        Lista_Email = New System.Collections.Generic.List(Of Email)

                        Do While .EOF = False
                            frm_Principal.st_Status.Text = "Aguarde... Gerando Boleto para o Lançamento " & .Fields("CD_LANCAMENTO").Value & "."
                            Application.DoEvents()
                            X_CB = .Fields("NR_BANCO").Value
                            X_NossoNumero = .Fields("NR_NOSSONUMERO").Value
                            X_Documento = .Fields("NR_DOCUMENTO").Value
                            X_Parcela = .Fields("NR_PARCELA").Value
                            X_CodigoBoleto = .Fields("CD_BOLETO").Value
                            X_Vencimento = .Fields("DT_VENCIMENTO").Value
                            X_Clientes = .Fields("DS_CEDENTE").Value

                            ' For example, NR_BANCO 001, NR_NOSSONUMERO 123 and installment 2 give
                            ' RelatoriosPDF\Boleto_CB001123_Parcela_2.pdf under the application
                            ' folder. Each slip gets its own file as long as bank, number and
                            ' installment differ.
                            X_Anexo = My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_CB" & X_CB & X_NossoNumero & "_Parcela_" & X_Parcela & ".pdf"
                            ' The selection formula limits the report to the current slip's
                            ' CD_BOLETO, so each call renders only that slip.
                            Ds_Formula_Relatorio = "{TMP_BOLETOS.CD_BOLETO} = " & .Fields("CD_BOLETO").Value

                            'Atualizando Dados de Representante, Avalista, Cedente.
                            CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & txt_Convenio.Text & "," & Variaveis.Codigo_Usuario, Missing.Value)

                            ' The report is run with X_Exibir_Relatorio set to False and the path
                            ' built above. The same path is later listed as the attachment.
                            Call Centra_Relatorio("rel_Financeiro_Boleto.lay", "BOLETOS.", "Relatório de Boletos", New Opcoes_Relatorio With {.X_Exibir_Relatorio = False}, X_Anexo, 0)

                            ' A new group starts on the first row or when the launch changes.
                            ' Before it starts, the e-mail built for the previous launch is signed
                            ' and added to Lista_Email. Trace: rows (10,1), (10,2) and (11,1) give
                            ' one e-mail for launch 10 with two installments, then one for launch
                            ' 11.
                            If String.IsNullOrEmpty(X_Cod_Lancamento_Anterior) Or X_Cod_Lancamento_Anterior <> .Fields("CD_LANCAMENTO").Value.ToString Then
                                If Not String.IsNullOrEmpty(X_Email_Enviar.Id_Email) And X_Email_Enviar.Id_Email <> .Fields("CD_LANCAMENTO").Value.ToString Then
                                    X_Email_Enviar.Mensagem &= vbCrLf & vbCrLf & "Atenciosamente," & vbCrLf & frm_Principal.st_Usuario.Text & vbCrLf & Ds_Filial_Logada
                                    Lista_Email.Add(New Email(X_Email_Enviar))
                                End If

                                ' A fresh e-mail is started for the new launch. The recipient is
                                ' the launch's DS_EMAIL_BOLETO, or DS_EMAIL when that is blank.
                                X_Email_Enviar = New Email
                                X_Cod_Lancamento_Anterior = .Fields("CD_LANCAMENTO").Value

                                X_Email_Financeiro = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMAIL_BOLETO", "SRE_FINANCEIRO_BOLETOS_PARCELAS", "CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value, "", "")
                                If Trim(X_Email_Financeiro) = "" Then
                                    X_Email_Financeiro = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMAIL", "SRE_FINANCEIRO_BOLETOS_PARCELAS", "CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value, "", "")
                                End If

                            X_Email_Enviar.Id_Email = X_Cod_Lancamento_Anterior
                            X_Email_Enviar.Destinatario = X_Email_Financeiro
                            X_Email_Enviar.Assunto = "Boletos Documento Nr: " & X_Documento
                            ' The greeting follows the current local hour: before 12 "Bom dia",
                            ' from 12 to 17 "Boa Tarde", from 18 on "Boa Noite". At 14:30, for
                            ' example, the afternoon text is used. The greeting is written only
                            ' while the message is still empty.
                            If Date.Now.Hour < 12 And String.IsNullOrEmpty(X_Email_Enviar.Mensagem) Then
                                X_Email_Enviar.Mensagem = "Bom dia! " & vbCrLf & "Segue em anexo os Boletos referente ao Documento: " & X_Documento & "." & vbCrLf & vbTab & "Parcela: " & X_Parcela & " - Vencimento: " & X_Vencimento & "."
                            ElseIf Date.Now.Hour >= 12 And Date.Now.Hour < 18 And String.IsNullOrEmpty(X_Email_Enviar.Mensagem) Then
                                X_Email_Enviar.Mensagem = "Boa Tarde! " & vbCrLf & "Segue em anexo os Boletos referente ao Documento: " & X_Documento & "." & vbCrLf & vbTab & "Parcela: " & X_Parcela & " - Vencimento: " & X_Vencimento & "."
                            ElseIf Date.Now.Hour >= 18 And String.IsNullOrEmpty(X_Email_Enviar.Mensagem) Then
                                X_Email_Enviar.Mensagem = "Boa Noite! " & vbCrLf & "Segue em anexo os Boletos referente ao Documento: " & X_Documento & "." & vbCrLf & vbTab & "Parcela: " & X_Parcela & " - Vencimento: " & X_Vencimento & "."
                            End If
                                ' The first installment of the launch is attached together with
                                ' its number and CD_BOLETO.
                                X_Email_Enviar.Anexos.Add(New Anexos With {.Nr_Parcela = X_Parcela, .Nr_Anexo = X_CodigoBoleto, .Anexo = X_Anexo})
                            Else
                            ' A row from the same launch as the previous row only appends an
                            ' installment line and another attachment to the e-mail in progress.
                            If X_Cod_Lancamento_Anterior = .Fields("CD_LANCAMENTO").Value.ToString Then
                                X_Email_Enviar.Mensagem &= vbCrLf & vbTab & "Parcela: " & X_Parcela & " - Vencimento: " & X_Vencimento & "."
                                X_Email_Enviar.Anexos.Add(New Anexos With {.Nr_Parcela = X_Parcela, .Nr_Anexo = X_CodigoBoleto, .Anexo = X_Anexo})
                            End If
                            End If

                            .MoveNext()

                        Loop

                        'Saindo do Loop, pega o Ultimo Anexo da Ordem (se tiver mais de um numero de parcela) e guarda.
                        X_Email_Enviar.Mensagem &= vbCrLf & vbCrLf & "Atenciosamente, " & vbCrLf & frm_Principal.st_Usuario.Text & vbCrLf & Ds_Filial_Logada
                        ' The last e-mail is never closed inside the loop, so it is signed here
                        ' and added as a new Email built from it.
                        Lista_Email.Add(New Email(X_Email_Enviar))

                        ' The loop adds the number of e-mails in Lista_Email to
                        ' Quantidade_Boletos_Enviar. The count drops by one for each form opened
                        ' below.
                        For X_Indice_Email As Integer = 0 To Lista_Email.Count - 1
                            Quantidade_Boletos_Enviar += 1
                        Next

                        ' The count is held as a string and compared with 1 by implicit numeric
                        ' conversion. More than one e-mail triggers the notice that the recipient
                        ' field is disabled.
                        Dim X_Qtde_Email As String = 0
                        X_Qtde_Email = CStr(Quantidade_Boletos_Enviar)

                        If X_Qtde_Email > 1 Then
                            MsgBox("ATENÇÃO..." & vbCrLf & "Campo Destinatário foi Desabilitado para Envio Multiplo de Email! ", MsgBoxStyle.Information, My.Application.Info.Title)
                        End If

                        ' E-mails are opened in Id_Email order, each in its own frm_Email, with
                        ' frm_Chamou set to this form's name plus "_Boletos".
                        For Each X_Email_Enviar In (From E In Lista_Email Order By E.Id_Email).ToList()
                            Dim X_Email As New frm_Email

                            frm_Principal.st_Status.Text = "Aguarde... Abrindo Formulário de Envio de E-mail."
                            Application.DoEvents()

                            frm_Chamou = Me.Name & "_Boletos"

                            'Verificando se tem mais de um anexo.
                            If X_Email_Enviar.Anexos.Count <= 1 Then
                                ' A single attachment switches the text to the singular: "Boletos
                                ' Documento Nr: 55" becomes "Boleto Documento Nr: 55", and "os
                                ' Boletos" becomes "o Boleto".
                                X_Email_Enviar.Assunto = X_Email_Enviar.Assunto.Replace("Boletos", "Boleto")
                                X_Email_Enviar.Mensagem = X_Email_Enviar.Mensagem.Replace("os Boletos", "o Boleto")
                            End If

                            ' With several e-mails, the recipient box, the contacts button and the
                            ' label are locked, so each form keeps the address found for its
                            ' launch.
                            If X_Qtde_Email > 1 Then
                                X_Email.txt_Destinatario.Enabled = False
                                X_Email.btn_Contatos.Enabled = False
                                X_Email.lab_Destinatario.Enabled = False
                            End If

                            X_Email.txt_Destinatario.Text = X_Email_Enviar.Destinatario
                            X_Email.txt_Assunto.Text = X_Email_Enviar.Assunto
                            X_Email.txt_AssuntoBoleto = X_Email_Enviar.Assunto
                            X_Email.txt_Mensagem.Text = X_Email_Enviar.Mensagem

                            ' An empty recipient unlocks those controls so the user can type or
                            ' pick an address, and clears X_Envio_Coletivo_Boleto.
                            If X_Email.txt_Destinatario.Text = "" Then
                                X_Email.txt_Destinatario.Enabled = True
                                X_Email.btn_Contatos.Enabled = True
                                X_Email.lab_Destinatario.Enabled = True
                                X_Envio_Coletivo_Boleto = False
                            End If

                            ' Only the file paths are listed in the form; the installment and
                            ' CD_BOLETO stay in the Email object.
                            For Each X_Item_Anexo As Anexos In X_Email_Enviar.Anexos
                                X_Email.lst_Anexos.Items.Add(X_Item_Anexo.Anexo)
                            Next
                            ' The prepared form is handed to Centra_Pesquisa_Sem_Maximizar, and
                            ' the pending count is then reduced by one.
                            Centra_Pesquisa_Sem_Maximizar(X_Email)

                            Quantidade_Boletos_Enviar -= 1

                        Next
                    End If

                    Finally
                        Fechar_Recordset(Rst_Lista_Boleto)
                    End Try
                End With

            Else
                ' This message appears when no grid row has X_GERAR equal to 1. By this point the
                ' agreement's update date has already been stamped.
                MsgBox("Nenhum Titulo a Imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            ' Errors outside generation are reported with the method name. Transactions are
            ' cancelled only in the inner handler.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each click copies both check boxes into ImprimirBoletos, so its ReImpressao and Novo follow
    ''' the form's current state.
    ''' </summary>
    Private Sub X_ReImpressao_Click(sender As Object, e As EventArgs) Handles X_ReImpressao.Click
        ImprimirBoletos.ReImpressao = X_ReImpressao.Checked
        ImprimirBoletos.Novo = X_Novo.Checked

    End Sub

End Class
