' Shows one record from the SEL_PDV_REDUCAO_Z view on this form and resets the form for a new
' entry. Localizar reads the row whose CD_LANCAMENTO equals Codigo_Pesquisado through the
' recordset TbRecibo, copies each column into its control, then calls Controla_Botoes(4). Novo can
' first offer to save through Gravar, closes TbRecibo only in mode 2, calls Type_Cast and then
' Controla_Botoes(1). TbRecibo and Codigo_Pesquisado are form state shared by both methods. Both
' write progress to frm_Principal's status bar and pass any exception to Trata_Erros.
Imports ADODB
Imports Microsoft.VisualBasic.CallType
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports AutoMapper
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Design.ViewModels
Imports System.Linq
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD


Partial Public Class frm_PDV_ReducaoZ
    Inherits System.Windows.Forms.Form

    ' The file imports enum types, which bring Enum.Format into scope; this keeps Format bound to Strings.Format.
    Private Shared Function Format(Expression As Object, Optional Style As String = "") As String
        ' Localizar relies on this to format HR_REDUCAO_Z with "HH:mm:ss", so a stored time of
        ' 14:05:09 shows as 14:05:09 with no date part.
        Return Strings.Format(Expression, Style)
    End Function

#Region "Validar Lancamento"

    ''' <summary>
    ''' Reads the code held in Codigo_Pesquisado, runs the query, and fills the form from the first
    ''' row; any failure ends in the Catch block.
    ''' </summary>
    Private Sub Localizar()
        Dim SQL As String

        Try
            ' Zero means no pending search, so the form and the recordset are left exactly as they
            ' were.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Type_Cast runs before any column is copied, so every value below is written after it
            ' and is not undone by it.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the query, which can take a while,
            ' blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            'Dados Recibo
            With TbRecibo
                ' A State of 1 is an open recordset, and ADO raises an error when Open is called
                ' on one that is already open, so it is closed first.
                If .State = 1 Then
                    .Close()
                End If

                ' A code of 125, for example, produces "SELECT * FROM DBO.SEL_PDV_REDUCAO_Z WHERE
                ' (CD_LANCAMENTO = 125)".
                SQL = "SELECT * FROM DBO.SEL_PDV_REDUCAO_Z" & _
                      " WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"

                ' No connection argument is given, so the open uses the connection already
                ' assigned to TbRecibo. The dynamic cursor and pessimistic lock are the settings
                ' the recordset keeps after loading.
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                '-----------------------------------------------------------------------------

                Codigo_Pesquisado = 0
                ' Codigo_Pesquisado was cleared just above, right after the query ran. A second
                ' call therefore stops at the zero guard until a new code is set.
                SQL = String.Empty

                'Carrega Variaveis
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                    ' With no matching row the recordset is at EOF, and reading a field raises an
                    ' error. Control then goes to the Catch block while the status bar still shows
                    ' the waiting text.
                    Me.lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                End If

                ' Each numeric column is copied only when IsNumeric accepts it. A NULL column
                ' therefore leaves its control with whatever value it already held.
                If IsNumeric(.Fields("CD_FILIAL").Value) Then
                    Me.ed_Filial.Text = .Fields("CD_FILIAL").Value
                End If
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then
                    Me.ed_Empresa.Text = .Fields("CD_EMPRESA").Value
                End If
                If IsNumeric(.Fields("CD_IMPRESSORA").Value) Then
                    Me.txt_Impressora.Text = .Fields("CD_IMPRESSORA").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_ORDEM_OPERACAO").Value) Then
                    Me.txt_NrCOO.Text = .Fields("NR_CONTADOR_ORDEM_OPERACAO").Value
                End If
                If IsNumeric(.Fields("NR_DOCUMENTO_FINAL").Value) Then
                    Me.txt_NrCupom_Final.Text = .Fields("NR_DOCUMENTO_FINAL").Value
                End If
                If IsNumeric(.Fields("NR_DOCUMENTO_INICIAL").Value) Then
                    Me.txt_NrCupom_Inicial.Text = .Fields("NR_DOCUMENTO_INICIAL").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_CUPOM_NAO_FISCAL").Value) Then
                    Me.txt_Contador_Operacao_Nao_Fiscal.Text = .Fields("NR_CONTADOR_CUPOM_NAO_FISCAL").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_REINICIO").Value) Then
                    Me.txt_Contador_Reinicio_Operacao.Text = .Fields("NR_CONTADOR_REINICIO").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_REDUCAO_Z").Value) Then
                    Me.txt_Contador_ReducaoZ.Text = .Fields("NR_CONTADOR_REDUCAO_Z").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_CUPOM_FISCAL").Value) Then
                    Me.txt_Contador_Cupom_Fiscal.Text = .Fields("NR_CONTADOR_CUPOM_FISCAL").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_FITA_DETALHE").Value) Then
                    Me.txt_Contador_Fita_Detalhe.Text = .Fields("NR_CONTADOR_FITA_DETALHE").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_CREDITO_DEBITO").Value) Then
                    Me.txt_Contador_Credito_Debito.Text = .Fields("NR_CONTADOR_CREDITO_DEBITO").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_RELATORIO_GERENCIAL").Value) Then
                    Me.txt_Contador_Relatorio_Gerencial.Text = .Fields("NR_CONTADOR_RELATORIO_GERENCIAL").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_OPERACAO_NAO_FISCAL_CANCELADAS").Value) Then
                    Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Text = .Fields("NR_CONTADOR_OPERACAO_NAO_FISCAL_CANCELADAS").Value
                End If
                If IsNumeric(.Fields("NR_CONTADOR_CUPOM_FISCAL_CANCELADO").Value) Then
                    Me.txt_Contador_Cupom_Fiscal_Cancelado.Text = .Fields("NR_CONTADOR_CUPOM_FISCAL_CANCELADO").Value
                End If
                ' Money values are assigned as numbers and turned into text by implicit
                ' conversion, so the decimal separator follows the current culture.
                If IsNumeric(.Fields("VL_TOTAL_GERAL").Value) Then
                    Me.txt_VlTotalizador_Geral.Text = .Fields("VL_TOTAL_GERAL").Value
                End If
                If IsNumeric(.Fields("VL_TOTAL_BRUTO").Value) Then
                    Me.txt_VlVenda_Bruta_Diaria.Text = .Fields("VL_TOTAL_BRUTO").Value
                End If
                If IsNumeric(.Fields("VL_VENDA_LIQUIDA").Value) Then
                    Me.txt_VlVenda_Liquida.Text = .Fields("VL_VENDA_LIQUIDA").Value
                End If
                If IsNumeric(.Fields("VL_TOTAL_ISSQN").Value) Then
                    Me.txt_VlTotal_ISSQN.Text = .Fields("VL_TOTAL_ISSQN").Value
                End If
                If IsNumeric(.Fields("VL_ICMS_CANCELADO").Value) Then
                    Me.txt_VlCancelamento_ICMS.Text = .Fields("VL_ICMS_CANCELADO").Value
                End If
                If IsNumeric(.Fields("VL_ICMS_DESCONTO").Value) Then
                    Me.txt_VlDesconto_ICMS.Text = .Fields("VL_ICMS_DESCONTO").Value
                End If
                If IsNumeric(.Fields("VL_ICMS_ACRESCIMO").Value) Then
                    Me.txt_VlAcrescimo_ICMS.Text = .Fields("VL_ICMS_ACRESCIMO").Value
                End If
                If IsNumeric(.Fields("VL_ICMS_SUBSTITUICAO_TRIBUTARIA").Value) Then
                    Me.txt_VlICMS_Substitucao_Tributaria.Text = .Fields("VL_ICMS_SUBSTITUICAO_TRIBUTARIA").Value
                End If
                If IsNumeric(.Fields("VL_ICMS_ISENTO").Value) Then
                    Me.txt_VlICMS_Isento.Text = .Fields("VL_ICMS_ISENTO").Value
                End If
                If IsNumeric(.Fields("VL_ICMS_NAO_INCIDENCIA").Value) Then
                    Me.txt_VlICMS_Nao_Incidencia.Text = .Fields("VL_ICMS_NAO_INCIDENCIA").Value
                End If
                If IsNumeric(.Fields("VL_ISSQN_CANCELADO").Value) Then
                    Me.txt_VlCancelamento_ISSQN.Text = .Fields("VL_ISSQN_CANCELADO").Value
                End If
                If IsNumeric(.Fields("VL_ISSQN_DESCONTO").Value) Then
                    Me.txt_VlDesconto_ISSQN.Text = .Fields("VL_ISSQN_DESCONTO").Value
                End If
                If IsNumeric(.Fields("VL_ISSQN_ACRESCIMO").Value) Then
                    Me.txt_VlAcrescimo_ISSQN.Text = .Fields("VL_ISSQN_ACRESCIMO").Value
                End If
                If IsNumeric(.Fields("VL_ISSQN_SUBSTITUICAO_TRIBUTARIA").Value) Then
                    Me.txt_VlISSQN_Substituicao_Tributaria.Text = .Fields("VL_ISSQN_SUBSTITUICAO_TRIBUTARIA").Value
                End If
                If IsNumeric(.Fields("VL_ISSQN_ISENTO").Value) Then
                    Me.txt_VlISSQN_Isento.Text = .Fields("VL_ISSQN_ISENTO").Value
                End If
                If IsNumeric(.Fields("VL_ISSQN_NAO_ICIDENCIA").Value) Then
                    Me.txt_VlISSQN_Nao_Incidencia.Text = .Fields("VL_ISSQN_NAO_ICIDENCIA").Value
                End If
                If IsNumeric(.Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS").Value) Then
                    Me.txt_OPNF_VlTotal.Text = .Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS").Value
                End If
                If IsNumeric(.Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS_ACRESCIMOS").Value) Then
                    Me.txt_OPNF_VlAcrescimos.Text = .Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS_ACRESCIMOS").Value
                End If
                If IsNumeric(.Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS_DESCONTOS").Value) Then
                    Me.txt_OPNF_VlDescontos.Text = .Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS_DESCONTOS").Value
                End If
                If IsNumeric(.Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS_CANCELADAS").Value) Then
                    Me.txt_OPNF_VlCancelamentos.Text = .Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS_CANCELADAS").Value
                End If
                ' Date columns use IsDate for the same reason; a NULL date leaves the text box
                ' unchanged.
                If IsDate(.Fields("DT_MOVIMENTO").Value) Then
                    Me.txt_DtMovimento.Text = .Fields("DT_MOVIMENTO").Value
                End If
                If IsDate(.Fields("DT_REDUCAO_Z").Value) Then
                    Me.txt_DtImpressao.Text = .Fields("DT_REDUCAO_Z").Value
                End If
                If IsDate(.Fields("HR_REDUCAO_Z").Value) Then
                    ' Unlike the other dates, the time column goes through Format so that only
                    ' hours, minutes and seconds appear.
                    Me.txt_Hora_Impressao.Text = Format(.Fields("HR_REDUCAO_Z").Value, "HH:mm:ss")
                End If
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                ' Free text only needs a NULL check, since any string is a valid note.
                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    Me.txt_OBS.Text = .Fields("DS_OBS").Value
                End If
                '---------------------------------------------------------------------------------

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                ' Repaints the status bar before the related description columns are read.
                System.Windows.Forms.Application.DoEvents()

                'Localiza USUARIO CADASTRO
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    ' The descriptive columns come from the same row, so no further query is made.
                    Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
                If Not IsDBNull(.Fields("DS_IMPRESSORA").Value) Then
                    Me.lbl_Impressora.Text = .Fields("DS_IMPRESSORA").Value
                End If
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then
                    Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then
                    Me.lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                End If
            End With
            '--------------------------------------------------------------------------------------

            Controla_Botoes(4)

            ' "Pronto." is set only on success; the Exit Sub below skips the Catch block.
            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub
        Catch ex As Exception
            ' The message names the failing method, for example ending in "Natureza do Evento:
            ' Localizar", and passes the form's name as the source.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Novo"
    ''' <summary>
    ''' Clears the form for a new entry. Comando decides whether the user is asked to save first and
    ''' whether the loaded recordset is closed.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        'COMANDO = 0 PEDE PRA SALVAR O REGISTRO CORRENTE E ACRESCENTA NOVO
        'COMANDO = 1 ACRESCENTA NOVO REGISTRO SEM PERGUNTAR SE SALVA O REGISTRO CORRENTE
        'COMANDO = 2 ACRESCENTA NOVO REGISTRO LIMPANDO OS DADOS

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                ' In mode 0 a disabled btn_Novo makes the call do nothing, so Gravar is never
                ' reached and the status bar keeps "Aguarde..." text.
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If

                ' The save prompt appears only while btn_Editar is disabled. Answering No discards
                ' nothing on its own, because TbRecibo stays open in mode 0.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' Only mode 2 closes TbRecibo. In modes 0 and 1 the recordset from the last Localizar
            ' stays open, and Localizar closes it itself before the next query.
            If Comando = 2 Then
                With TbRecibo
                    If .State = 1 Then
                        .Close()
                    End If
                End With
            End If

            ' Runs after any save, so Gravar(0) sees the controls as they were before they are
            ' reset.
            Type_Cast(Me)

            ' Mode 1 is the new-record button state, while Localizar ends with mode 4 after
            ' loading a record.
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

            Exit Sub
        Catch ex As Exception
            ' Errors from Gravar(0) also land here, because that call sits inside this Try.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
