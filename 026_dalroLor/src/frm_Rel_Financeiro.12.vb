' Builds and runs the received-cheques report. It validates the date range, assembles a SQL WHERE
' clause from the form's combo boxes and code fields, and stages the matching CD_LANCAMENTO values
' into TMP_FINANCEIRO_CHEQUES_RECEBIDOS, tagged with Codigo_Usuario, before calling Relatorio. The
' layout chosen in cmb_Layout decides which source object is read and which column each filter
' targets, so the filter text and the INSERT must agree on that choice. Status-bar messages in
' frm_Principal, followed by DoEvents, mark each slow database step.
Imports ADODB
Imports System.ComponentModel.TypeConverter
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Globalization
Imports Mivorio.Empresarial.Negocios
Imports System.Linq
Imports System.Runtime.InteropServices
Imports Mivorio.Empresarial.Devices
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region "Relatório de Cheques Recebidos"
    ''' <summary>
    ''' Runs the whole pipeline in one call. Validation failures stop it before any database work,
    ''' so the temp table is touched only once the form is valid.
    ''' </summary>
    Private Sub Cheques_Recebidos()
        Dim Filtrar As String

        Try

            'Definição do Filtro
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status label repaint before the blocking work that follows.
            System.Windows.Forms.Application.DoEvents()
            ' A failed check only registers an error on the provider and does not exit, so every
            ' bad field is flagged before the combined check below.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The order check runs only when both texts parse, because CDate would throw on
            ' invalid text. The error is attached to the initial date field.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' If Verifica_ErrorProvider reports errors, the user is warned, focus moves to a
            ' flagged field and nothing is generated.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else

                Loading_Inicia(False)

                ' CD_LANCAMENTO > 0 seeds the clause so every later condition can be appended with
                ' a leading AND.
                Filtrar = "(CD_LANCAMENTO > 0)"

                ' Index 0, or no selection, adds no X_BAIXADO condition, so both settled and
                ' unsettled cheques are included. Index 1 keeps X_BAIXADO = 0 and index 2 keeps
                ' X_BAIXADO = 1.
                Select Case cmb_Situacao.SelectedIndex
                    Case 1
                        Filtrar = Filtrar & " AND X_BAIXADO = 0"
                    Case 2
                        Filtrar = Filtrar & " AND X_BAIXADO = 1"
                    Case Else

                End Select

                '0 - Data de Emissão
                '1 - Data Bom Para
                '2 - Data de Baixa
                Select Case cmb_Data_Filtrar.SelectedIndex

                    ' Dates are sent as yyyy-MM-dd text, so the SQL does not depend on the
                    ' client's date format, and BETWEEN includes both ends. An index outside 0 to
                    ' 2 appends no date condition, even though the dates were validated.
                    Case 0
                        Filtrar = Filtrar & " AND (DT_EMISSAO BETWEEN " &
                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    Case 1
                        Filtrar = Filtrar & " AND (DT_BOMPARA BETWEEN " &
                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    Case 2
                        Filtrar = Filtrar & " AND (DT_BAIXA BETWEEN " &
                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                End Select

                ' A semicolon list becomes an OR group. For example, if Valida_Codigos returns
                ' "1;3", this appends " AND (CD_EMPRESA = 1 OR CD_EMPRESA = 3)". The code fields
                ' below follow the same pattern.
                If Not Trim(ed_Empresa.Text) = "" Then
                    Filtrar = Filtrar & " AND (CD_EMPRESA = " & Replace(Valida_Codigos(Me.ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                End If

                If Not Trim(ed_Filial.Text) = "" Then
                    Filtrar = Filtrar & " AND (CD_FILIAL = " & Replace(Valida_Codigos(Me.ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                End If

                If Not Trim(txt_Carteira.Text) = "" Then
                    ' In the "Data Bom Para - Mov." layout the carteira field is ignored. Other
                    ' layouts filter on CD_CARTEIRA.
                    Select Case cmb_Layout.Text
                        Case "Data Bom Para - Mov."

                        Case Else
                            Filtrar = Filtrar & " AND (CD_CARTEIRA = " & Replace(Valida_Codigos(Me.txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
                    End Select
                End If

                If Not Trim(txt_Entidade.Text) = "" Then
                    ' The movement layout filters the entity on CD_ENTIDADE and the others on
                    ' CD_CLIENTE. The column must exist in the object that the INSERT below reads
                    ' for the same layout.
                    Select Case cmb_Layout.Text
                        Case "Data Bom Para - Mov."
                            Filtrar = Filtrar & " AND (CD_ENTIDADE = " & Replace(Valida_Codigos(Me.txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                        Case Else
                            Filtrar = Filtrar & " AND (CD_CLIENTE = " & Replace(Valida_Codigos(Me.txt_Entidade.Text), ";", " OR CD_CLIENTE = ") & ")"
                    End Select
                End If

                If Not Trim(txt_Vendedor.Text) = "" Then
                    Filtrar = Filtrar & " AND (CD_VENDEDOR = " & Replace(Valida_Codigos(Me.txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
                End If

                If Not Trim(txt_Conta_Corrente.Text) = "" Then
                    ' For the movement layout this field filters the entry account,
                    ' CD_CONTA_CORRENTE_ENTRADA; other layouts filter CD_CONTA_CORRENTE.
                    Select Case cmb_Layout.Text
                        Case "Data Bom Para - Mov."
                            Filtrar = Filtrar & " AND (CD_CONTA_CORRENTE_ENTRADA = " & Replace(Valida_Codigos(Me.txt_Conta_Corrente.Text), ";", " OR CD_CONTA_CORRENTE_ENTRADA = ") & ")"
                        Case Else
                            Filtrar = Filtrar & " AND (CD_CONTA_CORRENTE = " & Replace(Valida_Codigos(Me.txt_Conta_Corrente.Text), ";", " OR CD_CONTA_CORRENTE = ") & ")"
                    End Select
                End If

                ' The exit-account filter applies only to the movement layout; in other layouts a
                ' value typed here is ignored.
                If Not Trim(txt_Conta_Corrente_Saida.Text) = "" Then
                    Select Case cmb_Layout.Text
                        Case "Data Bom Para - Mov."
                            Filtrar = Filtrar & " AND (CD_CONTA_CORRENTE_SAIDA = " & Replace(Valida_Codigos(Me.txt_Conta_Corrente_Saida.Text), ";", " OR CD_CONTA_CORRENTE_SAIDA = ") & ")"
                        Case Else

                    End Select
                End If

                'Tratamento da Tabela Temporária
                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                System.Windows.Forms.Application.DoEvents()

                'TMP_FINANCEIRO_CHEQUES_RECEBIDOS
                CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                ' This must test the same cmb_Layout text as the filter code. The movement layout
                ' reads SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO and also stages the entry
                ' and exit account codes, while other layouts read
                ' SRE_FINANCEIRO_CHEQUES_RECEBIDOS and stage only CD_LANCAMENTO.
                Select Case cmb_Layout.Text
                    Case "Data Bom Para - Mov."
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Cheques Recebidos."
                        System.Windows.Forms.Application.DoEvents()
                        ' The user code is written into the SELECT list as a literal, so every
                        ' inserted row carries this CD_USUARIO. The tabs and spaces around it do
                        ' not change the SQL.
                        CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS(" &
                                        "CD_USUARIO,           " & _
                                        "CD_CONTA_CORRENTE_ENTRADA, " &
                                        "CD_CONTA_CORRENTE_SAIDA, " &
                                        "CD_LANCAMENTO) " &
                                        "SELECT " & _
                                        vbTab & "                      " & vbTab & vbTab & "       " & Codigo_Usuario & " , " &
                                        "CD_CONTA_CORRENTE_ENTRADA, " & _
                                        "CD_CONTA_CORRENTE_SAIDA, " &
                                        "CD_LANCAMENTO " &
                                        "FROM " & _
                                        "DBO.SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO " & _
                                        "WHERE (" & Filtrar & ")")
                    Case Else
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Cheques Recebidos."
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS(" &
                                            "CD_USUARIO,           " &
                                            "CD_LANCAMENTO) " &
                                            "SELECT " &
                                            vbTab & "                      " & vbTab & vbTab & "       " & Codigo_Usuario & " , " &
                                            "CD_LANCAMENTO " &
                                            "FROM " &
                                            "DBO.SRE_FINANCEIRO_CHEQUES_RECEBIDOS " &
                                            "WHERE (" & Filtrar & ")")
                End Select

                Filtrar = String.Empty

                Loading_Fim(False)

                ' Relatorio is called only when Busca_RecordCount returns True for this user's
                ' staged rows. Otherwise the status bar keeps the "Gerando Dados" message and the
                ' method ends.
                If Busca_RecordCount("TMP_FINANCEIRO_CHEQUES_RECEBIDOS", "CD_USUARIO = " & Codigo_Usuario) = True Then
                    Call Relatorio()

                    frm_Principal.st_Status.Text = "Pronto."
                End If

            End If

        Catch Ex As Exception
            ' Any failure, whether in validation, SQL or the report, goes to Trata_Erros with the
            ' method name appended to the message.
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Aceita apenas códigos numéricos separados por ";"
#End Region

End Class
