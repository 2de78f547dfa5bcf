' Saves the assets, guarantees and credit consultations of a credit analysis, and validates a
' partner's company date. Each save button follows the same path. It fills blank fields with
' defaults and shows a status message. Then it either updates the row whose ID sits in a label or
' inserts a new row through Executa_Comando_Parametros, tied to the entity code in lbl_Cod.
' Finally it reloads the matching grid. All paths share the CnBanco connection and Codigo_Usuario,
' and they send any exception to Trata_Erros instead of raising it.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports ADODB
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Xml.XPath
Imports Newtonsoft
Imports System.Reflection
Imports Mivorio.Empresarial.BD.Tabelas
Imports linq2db
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.BD
Imports AutoMapper

Partial Public Class frm_Analise_Credito
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A blank date is allowed. A non-blank one must pass Format_Data, which receives both the
    ''' control and its text.
    ''' </summary>
    Private Sub txt_DtSociedade_Socio_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtSociedade_Socio.Validating
        Try
            If Trim(txt_DtSociedade_Socio.Text) <> "" Then
                ' Setting e.Cancel keeps focus in the box until the date is fixed or erased.
                If Not Format_Data(Me.txt_DtSociedade_Socio, Me.txt_DtSociedade_Socio.Text) Then
                    e.Cancel = True
                End If
            Else
                ' An empty message clears any error marker left on the box by an earlier invalid
                ' entry.
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtSociedade_Socio, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The method name is appended so the error log shows which event handler failed.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Chooses update or insert by whether lbl_IDBem holds a number: a number means an existing row
    ''' is being edited, anything else means a new asset.
    ''' </summary>
    Private Sub btn_Salvar_Bem_Click(sender As Object, e As EventArgs) Handles btn_Salvar_Bem.Click
        Try
            ' FAZ A VALIDAÇÃO PARA QUE NÃO EXISTA NENHUM CAMPO SEM INFORMAÇÃO

            If Trim(txt_Endereco_Bem.Text) = "" Then
                txt_Endereco_Bem.Text = "NÃO INFORMADO"
            End If

            ' The blank value becomes "0" so the CDbl calls below get 0.0 instead of throwing. Any
            ' other non-numeric text still throws, lands in the Catch, and nothing is saved.
            If Trim(txt_Valor_Bem.Text) = "" Then
                txt_Valor_Bem.Text = "0"
            End If


            frm_Principal.st_Status.Text = "Aguarde... Gravando Bens/Propriedades."
            ' Lets the status bar repaint before the database work blocks the UI thread.
            Application.DoEvents()

            If IsNumeric(lbl_IDBem.Text) Then

                Dim rssql As ADODB.Recordset
                Dim sqlstring As String

                rssql = New ADODB.Recordset
                rssql.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount reliable for the existence check below.
                rssql.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sqlstring = "SELECT * FROM DBO.TBL_ANALISE_CREDITO_BENS WHERE (CD_ID = " & Me.lbl_IDBem.Text & ")"

                ' The pessimistic lock holds the row while the fields are written and Update is
                ' called.
                rssql.Open(sqlstring, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Try
                    sqlstring = String.Empty
                    ' If the ID no longer matches a row, nothing is written and the grid is simply
                    ' reloaded.
                    If rssql.RecordCount > 0 Then
                        rssql.Fields("CD_USUARIO").Value = Codigo_Usuario
                        rssql.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        rssql.Fields("DS_ENDERECO").Value = txt_Endereco_Bem.Text
                        rssql.Fields("VL_BEM").Value = CDbl(txt_Valor_Bem.Text)
                        rssql.Fields("DS_TIPO").Value = cmb_Tipo_Bem.Text
                        rssql.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                        ' Optional text fields are only overwritten when filled, so clearing one
                        ' on screen keeps the stored value.
                        If Trim(txt_Localidade.Text) <> "" Then rssql.Fields("DS_LOCALIDADE").Value = txt_Localidade.Text
                        If Trim(txt_Observacoes.Text) <> "" Then rssql.Fields("DS_OBSERVACOES").Value = txt_Observacoes.Text
                        If Trim(txt_NomePropriedade.Text) <> "" Then rssql.Fields("DS_NOME_PROPRIEDADE").Value = txt_NomePropriedade.Text
                        If Trim(txt_Cidade.Text) <> "" Then
                            ' A blank city is stored as "0" rather than left unchanged.
                            rssql.Fields("CD_CIDADE").Value = txt_Cidade.Text
                        Else
                            rssql.Fields("CD_CIDADE").Value = "0"
                        End If

                        rssql.Update()
                    End If
                Finally
                    ' If Update or a field assignment failed, the record is still in edit mode, so
                    ' pending changes are discarded before Fechar_Recordset closes it.
                    If rssql.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rssql.EditMode <> ADODB.EditModeEnum.adEditNone Then rssql.CancelUpdate()
                    Fechar_Recordset(rssql)
                End Try
                rssql = Nothing
            Else


                ' The parameter values follow the column order one-to-one, because the ? markers
                ' are positional. The value is passed as a Double, so it is bound as a number;
                ' every other value is bound as text.
                Executa_Comando_Parametros("INSERT INTO DBO.TBL_ANALISE_CREDITO_BENS " +
                                "(    CD_ENTIDADE, " +
                                "    CD_USUARIO, " +
                                "    CD_USUARIOAT, " +
                                "   DS_TIPO, " +
                                "   DS_ENDERECO, " +
                                "   VL_BEM, " +
                                "   DS_LOCALIDADE, " +
                                "   DS_OBSERVACOES, " +
                                "   DS_NOME_PROPRIEDADE, " +
                                "   CD_CIDADE) " +
                                "VALUES " +
                                "  ( ?, ?, ?, ?, ?, ?, ?, ?, ?, ISNULL(?, 0) )",
                                lbl_Cod.Text,
                                CStr(Codigo_Usuario),
                                CStr(Codigo_Usuario),
                                cmb_Tipo_Bem.Text,
                                txt_Endereco_Bem.Text,
                                CDbl(txt_Valor_Bem.Text),
                                txt_Localidade.Text,
                                txt_Observacoes.Text,
                                txt_NomePropriedade.Text,
                                txt_Cidade.Text)
            End If

            ' Runs after both the update and the insert branch so the grid shows the saved data.
            Carrega_Grid_Bens()


        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Works like the asset save, but for guarantees: lbl_IDGarantia picks update or insert, and
    ''' blanks get "NÃO INFORMADO" or "0".
    ''' </summary>
    Private Sub btn_Salvar_Garantia_Click(sender As Object, e As EventArgs) Handles btn_Salvar_Garantia.Click
        Try
            ' FAZ A VALIDAÇÃO PARA QUE NÃO EXISTA NENHUM CAMPO SEM INFORMAÇÃO

            If Trim(txt_Garantia.Text) = "" Then
                txt_Garantia.Text = "NÃO INFORMADO"
            End If

            If Trim(txt_Garantia_Valor.Text) = "" Then
                txt_Garantia_Valor.Text = "0"
            End If


            frm_Principal.st_Status.Text = "Aguarde... Gravando Garantias."
            Application.DoEvents()

            If IsNumeric(lbl_IDGarantia.Text) Then

                Dim rssql As ADODB.Recordset
                Dim sqlstring As String

                rssql = New ADODB.Recordset
                rssql.ActiveConnection = CnBanco
                rssql.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sqlstring = "SELECT * FROM DBO.TBL_ANALISE_CREDITO_GARANTIA WHERE (CD_ID = " & Me.lbl_IDGarantia.Text & ")"

                ' Every editable column is rewritten here, including DS_OBS even when empty,
                ' unlike the optional fields of the asset save.
                rssql.Open(sqlstring, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Try
                    sqlstring = String.Empty
                    If rssql.RecordCount > 0 Then
                        rssql.Fields("CD_USUARIO").Value = Codigo_Usuario
                        rssql.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        rssql.Fields("DS_GARANTIA").Value = txt_Garantia.Text
                        rssql.Fields("VL_GARANTIA").Value = CDbl(txt_Garantia_Valor.Text)
                        rssql.Fields("DS_TIPO").Value = cmb_Garantia_Tipo.Text
                        rssql.Fields("DS_OBS").Value = txt_Garantia_OBS.Text
                        rssql.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                        rssql.Update()
                    End If
                Finally
                    ' Discards a half-finished edit so the recordset is never closed while still
                    ' editing a record.
                    If rssql.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rssql.EditMode <> ADODB.EditModeEnum.adEditNone Then rssql.CancelUpdate()
                    Fechar_Recordset(rssql)
                End Try
                rssql = Nothing
            Else
                ' Seven markers match the seven values in column order. The value from CDbl is
                ' bound as a Double.
                Executa_Comando_Parametros("INSERT INTO DBO.TBL_ANALISE_CREDITO_GARANTIA " +
                                "(    CD_ENTIDADE, " +
                                "    CD_USUARIO, " +
                                "    CD_USUARIOAT, " +
                                "   DS_TIPO, " +
                                "   DS_GARANTIA, " +
                                "   DS_OBS, " +
                                "   VL_GARANTIA) " +
                                "VALUES " +
                                "  ( ?, ?, ?, ?, ?, ?, ? )",
                                lbl_Cod.Text,
                                CStr(Codigo_Usuario),
                                CStr(Codigo_Usuario),
                                cmb_Garantia_Tipo.Text,
                                txt_Garantia.Text,
                                txt_Garantia_OBS.Text,
                                CDbl(txt_Garantia_Valor.Text))
            End If

            ' Refreshes the guarantee grid whether the row was updated or inserted.
            Carrega_Grid_Garantia()


        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Works like the other saves, but for consultations. An unreadable date is replaced with the
    ''' server date, so the CDate below cannot fail.
    ''' </summary>
    Private Sub btn_Salvar_Consulta_Click(sender As Object, e As EventArgs) Handles btn_Salvar_Consulta.Click
        Try
            ' FAZ A VALIDAÇÃO PARA QUE NÃO EXISTA NENHUM CAMPO SEM INFORMAÇÃO


            If Not IsDate(txt_DtConsulta.Text) Then
                txt_DtConsulta.Text = CStr(Busca_DataHora_Servidor(1))
            End If

            If Trim(txt_ResultadoConsulta.Text) = "" Then
                txt_ResultadoConsulta.Text = "NÃO INFORMADO"
            End If

            If Trim(txt_OBSConsulta.Text) = "" Then
                ' The default observation differs from the "NÃO INFORMADO" used for the result.
                txt_OBSConsulta.Text = "Nenhuma Observacao"
            End If


            frm_Principal.st_Status.Text = "Aguarde... Gravando Consultas."
            Application.DoEvents()

            If IsNumeric(lbl_IDConsulta.Text) Then

                Dim rssql As ADODB.Recordset
                Dim sqlstring As String

                rssql = New ADODB.Recordset
                rssql.ActiveConnection = CnBanco
                rssql.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sqlstring = "SELECT * FROM DBO.TBL_ANALISE_CREDITO_CONSULTAS WHERE (CD_ID = " & Me.lbl_IDConsulta.Text & ")"

                ' Same locked, client-side edit of a single row by CD_ID as in the other saves.
                rssql.Open(sqlstring, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Try
                    sqlstring = String.Empty
                    If rssql.RecordCount > 0 Then
                        rssql.Fields("CD_USUARIO").Value = Codigo_Usuario
                        rssql.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        ' The update stores the date text exactly as typed or defaulted, while the
                        ' insert below reformats it.
                        rssql.Fields("DT_CONSULTA").Value = txt_DtConsulta.Text
                        rssql.Fields("DS_RESULTADO").Value = txt_ResultadoConsulta.Text
                        rssql.Fields("DS_OBS").Value = txt_OBSConsulta.Text
                        rssql.Fields("DS_ORGAO").Value = cmb_OrgaoConsulta.Text
                        rssql.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                        rssql.Update()
                    End If
                Finally
                    If rssql.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rssql.EditMode <> ADODB.EditModeEnum.adEditNone Then rssql.CancelUpdate()
                    Fechar_Recordset(rssql)
                End Try
                rssql = Nothing
            Else
                ' The date goes last, converted to an eight-digit year-month-day string, so it
                ' does not depend on the machine's regional date format.
                Executa_Comando_Parametros("INSERT INTO DBO.TBL_ANALISE_CREDITO_CONSULTAS " +
                                "(    CD_ENTIDADE, " +
                                "    CD_USUARIO, " +
                                "    CD_USUARIOAT, " +
                                "   DS_RESULTADO, " +
                                "   DS_ORGAO, " +
                                "   DS_OBS, " +
                                "   DT_CONSULTA) " +
                                "VALUES " +
                                "  ( ?, ?, ?, ?, ?, ?, ? )",
                                lbl_Cod.Text,
                                CStr(Codigo_Usuario),
                                CStr(Codigo_Usuario),
                                txt_ResultadoConsulta.Text,
                                cmb_OrgaoConsulta.Text,
                                txt_OBSConsulta.Text,
                                Format(CDate(txt_DtConsulta.Text), "yyyyMMdd"))
            End If

            ' Reloads the consultation grid after either branch.
            Carrega_Grid_Consultas()


        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a text command on CnBanco with positional ? parameters, appended in the order the
    ''' values arrive. Callers must pass exactly one value per marker, in column order.
    ''' </summary>
    Private Sub Executa_Comando_Parametros(ByVal sql As String, ByVal ParamArray valores() As Object)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = CnBanco
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        cmd.CommandText = sql
        For Each valor As Object In valores
            ' Only values of runtime type Double are bound as numbers. Integers and everything
            ' else go through CStr and are bound as Unicode text.
            If TypeOf valor Is Double Then
                cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , valor))
            Else
                ' CStr turns Nothing into an empty string, so a missing value is sent as empty
                ' text, not as NULL.
                Dim texto As String = CStr(valor)
                ' The size is the text length, but at least 1, so an empty string still gets a
                ' valid size for a variable-length parameter.
                cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(texto)), texto))
            End If
        Next
        ' No records are returned. Errors from the database are passed up to the calling save
        ' handler's Catch.
        cmd.Execute()
    End Sub

    Private Function AlterarAnaliseCredito(analiseCredito As Tabelas.AnaliseCreditoContas) As AnaliseCreditoContas

        analiseCredito.ContaPadrao = False

    End Function


End Class
