' Fills the grids of a client-history form from database views and lets the user pick a document
' type and drill into a budget's details. Each loader builds a WHERE filter from the form's
' entity, date-range and branch fields and passes the SQL to Set_Data_Pesquisa to fill a DataSet.
' That DataSet is bound through a BindingSource to one grid. Most loaders also point nav_Bar at
' their own BindingSource, so the loader that ran last decides which grid the navigator moves.
' Every loader brackets its query with Loading_Inicia/Loading_Fim and status text, and sends any
' exception to Trata_Erros with the method's name. Clicking the budget grid loads products,
' services or installments, depending on which detail tab is selected.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports ADODB

Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

#Region "Contatos"
    ''' <summary>
    ''' Loads contacts into dgv_Contatos through the class-level Ds_Contatos and Bs_Contatos. With a
    ''' blank or non-numeric entity, the filter is only CD_CONTATO &gt; 0, so contacts of every
    ''' entity are listed.
    ''' </summary>
    Private Sub Contatos()

        Try

            ' DoEvents runs right after the status text is set so the status bar can repaint
            ' before the query holds the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contatos."
            Application.DoEvents()
            Dim __Filtro As String = "(CD_CONTATO > 0)"

            ' The entity code goes into the SQL only when it is numeric; for example, "12" gives
            ' "(CD_CONTATO > 0) AND (CD_ENTIDADE = 12)".
            If IsNumeric(txt_Entidade.Text) Then __Filtro = __Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            Dim __Recordset As New ADODB.Recordset
            Loading_Inicia(False)
            ' DataSet.Clear removes every row from every table of Ds_Contatos before the new fill.
            Ds_Contatos.Clear()
            Set_Data_Pesquisa("SELECT CD_ENTIDADE, CD_CONTATO, DS_CONTATO, NR_DDD, NR_TELEFONE, DS_OBS, DS_EMAIL FROM DBO.SEL_ENTIDADES_CONTATOS WHERE (" & __Filtro & ")", Ds_Contatos, "SEL_ENTIDADES_CONTATOS", 0)
            Bs_Contatos.DataSource = Ds_Contatos
            ' DataMember must match the table name passed to Set_Data_Pesquisa; if no table of
            ' that name exists, Tables returns Nothing, reading TableName throws, and the Catch
            ' reports it.
            Bs_Contatos.DataMember = Ds_Contatos.Tables("SEL_ENTIDADES_CONTATOS").TableName
            ' Rebinding the shared navigator here makes it move through the contacts until another
            ' loader rebinds it.
            nav_Bar.BindingSource = Bs_Contatos
            dgv_Contatos.DataSource = Bs_Contatos
            Loading_Fim(False)

            Dim _Ordenação = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try


    End Sub
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Loads the entity's events into dgv_Detalhamento, newest first. It uses a new local DataSet
    ''' and BindingSource on each call and leaves nav_Bar bound to whatever was loaded before.
    ''' </summary>
    Private Sub Eventos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Eventos."
            Application.DoEvents()
            Dim _Filtro As String = "( CD_EVENTO > 0)"
            Dim _Ds As DataSet = New DataSet
            Dim _Bs As BindingSource = New BindingSource

            If IsNumeric(txt_Entidade.Text) Then

                Dim _Filtro_Eventos As String = ""

                ' The permitted-events filter is looked up under the key "frm_Clientes_Eventos"
                ' and is appended as raw SQL, so it must be either blank or a complete boolean
                ' condition.
                _Filtro_Eventos = Carregar_Filtro_Eventos_Permitidos("frm_Clientes_Eventos")

                If Trim(_Filtro_Eventos) <> "" Then
                    ' The permitted-events filter is added together with the entity filter.
                    ' With a blank or non-numeric entity, it is added on its own.
                    _Filtro = _Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")" & " AND " & _Filtro_Eventos
                Else
                    _Filtro = _Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
                End If

            Else

                ' The same lookup as the numeric branch, so the permission filter applies whether
                ' or not an entity is given.
                Dim _Filtro_Eventos As String = Carregar_Filtro_Eventos_Permitidos("frm_Clientes_Eventos")

                If Trim(_Filtro_Eventos) <> "" Then _Filtro = _Filtro & " AND " & _Filtro_Eventos

            End If

            ' The CASE maps NR_PRIORIDADE 1 to 'Normal' and 0 to 'Baixa'; any other value,
            ' including NULL, falls through both tests to 'Urgente'. The alias keeps the column
            ' name NR_PRIORIDADE, but the column now holds text.
            Dim _Sql_Eventos = "SELECT DT_EVENTO, CD_EVENTO, DS_LOGIN_USUARIO_EVENTO, DS_OBJETIVO, (CASE WHEN NR_PRIORIDADE = 1 THEN 'Normal' ELSE ( CASE WHEN NR_PRIORIDADE = 0 THEN 'Baixa' ELSE 'Urgente' END) END) AS NR_PRIORIDADE, DS_TIPO_EVENTOS FROM DBO.SEL_ENTIDADES_EVENTOS WHERE " & _Filtro & " ORDER BY DT_EVENTO DESC"


            Loading_Inicia(False)
            Set_Data_Pesquisa(_Sql_Eventos, _Ds, "SEL_ENTIDADES_EVENTOS", 0)
            _Bs.DataSource = _Ds
            _Bs.DataMember = _Ds.Tables("SEL_ENTIDADES_EVENTOS").TableName
            dgv_Detalhamento.DataSource = _Bs
            Loading_Fim(False)

            Dim _Ordenação = String.Empty

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Compromissos"
    ''' <summary>
    ''' Loads appointments into dgv_Pesquisa_Compromissos through the class-level Ds_Agenda and
    ''' Bs_Agenda. It filters by the entity and, when both date boxes hold dates, by DT_COMPROMISSO.
    ''' </summary>
    Private Sub Carrega_Compromissos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Compromissos."
            Application.DoEvents()
            Dim _Filtro = "(CD_COMPROMISSO > 0)"
            If IsNumeric(txt_Entidade.Text) Then _Filtro = _Filtro & " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"

            ' The range is added only when both dates parse. Both ends are written as
            ' yyyy-MM-dd, so the server reads them the same way whatever the client's regional
            ' format is.
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' CDate reads each box in the client's current culture, and Format rewrites it as
                ' yyyy-MM-dd. Style 102 tells SQL Server's CONVERT to read the year first.
                _Filtro = _Filtro & " AND (DT_COMPROMISSO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim __Recordset As New ADODB.Recordset
            Loading_Inicia(False)
            Ds_Agenda.Clear()
            Set_Data_Pesquisa("SELECT CD_COMPROMISSO, DS_ENTIDADE, DS_ASSUNTO,DT_COMPROMISSO, DS_OBS AS DS_OBS_COMPROMISSO FROM DBO.SEL_AGENDA_COMPROMISSOS WHERE (" & _Filtro & ")", Ds_Agenda, "SEL_AGENDA_COMPROMISSOS", 0)
            Bs_Agenda.DataSource = Ds_Agenda
            Bs_Agenda.DataMember = Ds_Agenda.Tables("SEL_AGENDA_COMPROMISSOS").TableName
            ' From here on the navigator moves through the appointments.
            nav_Bar.BindingSource = Bs_Agenda
            dgv_Pesquisa_Compromissos.DataSource = Bs_Agenda
            Loading_Fim(False)

            Dim _Ordenação = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try


    End Sub
#End Region

#Region "Serasa-Pefin"
    ''' <summary>
    ''' Loads PEFIN occurrences into dgv_Serasa_Pefin. It uses the same entity and date-range rules
    ''' as the appointments, with the range applied to DT_OCORRENCIA.
    ''' </summary>
    Private Sub Serasa_PEFIN()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Compromissos."
            Application.DoEvents()
            Dim _Filtro = "(CD_PEFIN > 0)"
            ' A non-numeric entity adds no entity condition, so occurrences of all entities are
            ' returned.
            If IsNumeric(txt_Entidade.Text) Then _Filtro = _Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"

            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' Both dates must parse; if either box is blank or invalid, no date limit is
                ' applied at all.
                _Filtro = _Filtro & " AND (DT_OCORRENCIA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim __Recordset As New ADODB.Recordset
            Loading_Inicia(False)
            Ds_Serasa_Pefin.Clear()
            Set_Data_Pesquisa("SELECT CD_PEFIN, CD_FILIAL, DS_OPERACAO, DT_OCORRENCIA, DS_ENTIDADE, NR_CONTRATO, VL_OCORRENCIA, DS_ERROS_RETORNO FROM DBO.SEL_FINANCEIRO_PEFIN_OCORRENCIAS WHERE (" & _Filtro & ")", Ds_Serasa_Pefin, "SEL_FINANCEIRO_PEFIN_OCORRENCIAS", 0)
            Bs_Serasa_Pefin.DataSource = Ds_Serasa_Pefin
            Bs_Serasa_Pefin.DataMember = Ds_Serasa_Pefin.Tables("SEL_FINANCEIRO_PEFIN_OCORRENCIAS").TableName
            ' The navigator is rebound to the PEFIN grid.
            nav_Bar.BindingSource = Bs_Serasa_Pefin
            dgv_Serasa_Pefin.DataSource = Bs_Serasa_Pefin
            Loading_Fim(False)

            Dim _Ordenação = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try


    End Sub
#End Region

#Region "Comentários"
    ''' <summary>
    ''' Loads the entity's comments straight from the TBL_ENTIDADES_COMENTARIOS table. Only the
    ''' entity filter applies, and the date boxes are ignored.
    ''' </summary>
    Private Sub Carrega_Comentarios()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Comentários."
            Application.DoEvents()
            Dim _Filtro = "(CD_ITEM > 0)"
            If IsNumeric(txt_Entidade.Text) Then _Filtro = _Filtro & " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"
            Dim __Recordset As New ADODB.Recordset
            Loading_Inicia(False)
            Ds_Comentarios.Clear()
            ' Only CD_ITEM and DS_COMENTARIO are selected, so the entity code is not shown in the
            ' grid even though it filters the rows.
            Set_Data_Pesquisa("SELECT CD_ITEM, DS_COMENTARIO FROM DBO.TBL_ENTIDADES_COMENTARIOS WHERE (" & _Filtro & ")", Ds_Comentarios, "TBL_ENTIDADES_COMENTARIOS", 0)
            Bs_Comentarios.DataSource = Ds_Comentarios
            Bs_Comentarios.DataMember = Ds_Comentarios.Tables("TBL_ENTIDADES_COMENTARIOS").TableName
            nav_Bar.BindingSource = Bs_Comentarios
            dgv_Comentarios.DataSource = Bs_Comentarios
            Loading_Fim(False)

            Dim _Ordenação = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
#End Region

#Region "dgv_Pesquisa_Compromissos"
    ''' <summary>
    ''' Opens the double-clicked appointment in frm_Agenda_Compromissos_Itens. Codigo_Pesquisado and
    ''' frm_Nome are set before the form is shown, so they hold the selected code and the
    ''' "CHAMOU_CADASTRO" marker when it opens.
    ''' </summary>
    Private Sub dgv_Pesquisa_Compromissos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Pesquisa_Compromissos.DoubleClick
        Try
            ' The row-count guard skips empty grids. A DBNull code would make CLng throw, and the
            ' Catch would report it.
            If dgv_Pesquisa_Compromissos.RowCount > 0 Then
                Codigo_Pesquisado = CLng(dgv_Pesquisa_Compromissos.CurrentRow.Cells("CD_COMPROMISSO").Value)
                frm_Nome = "CHAMOU_CADASTRO"
                Centra_Detalhamento_Sem_Maximizar(frm_Agenda_Compromissos_Itens, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Tab Produtos"
    ''' <summary>
    ''' Shows the document-type panel only while the tab whose text is exactly "Outras Notas" is
    ''' selected, then may fire the search key.
    ''' </summary>
    Private Sub tab_Produtos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Produtos.Click
        Dim sTexto As String
        Dim sTexto_Tecla As String

        sTexto = tab_Produtos.SelectedTab.Text

        Select Case sTexto

            Case "Outras Notas"

                pnl_Tipo_Documento.Visible = True

            Case Else

                pnl_Tipo_Documento.Visible = False

        End Select

        ' When X_Abrir_Pesquisa is set, the key named by Busca_Descricao_Tecla(Cd_Pesquisar) is
        ' sent in braces, SendKeys' syntax for named keys. The keystroke goes to whichever control
        ' has focus.
        If X_Abrir_Pesquisa Then
            sTexto_Tecla = Busca_Descricao_Tecla(Cd_Pesquisar)
            SendKeys.Send("{" & sTexto_Tecla & "}")
        End If

    End Sub
#End Region

#Region "Tab Servicos"
    ''' <summary>
    ''' Does the same search-key step as the products tab, with no panel to toggle.
    ''' </summary>
    Private Sub tab_Servicos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Servicos.Click
        Dim sTexto_Tecla As String

        If X_Abrir_Pesquisa Then
            sTexto_Tecla = Busca_Descricao_Tecla(Cd_Pesquisar)
            SendKeys.Send("{" & sTexto_Tecla & "}")
        End If

    End Sub
#End Region

#Region "txt_TipoDoc"
    ''' <summary>
    ''' ComFocus and SemFocus are called as a pair with the same field and mode 1; the focus handler
    ''' also passes the hint text for the field.
    ''' </summary>
    Private Sub txt_TipoDoc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.GotFocus
        ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)
    End Sub
    Private Sub txt_TipoDoc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.LostFocus
        SemFocus(Me, txt_TipoDoc, 1)
    End Sub
    ''' <summary>
    ''' The lookup key Cd_Campo_Pesq opens the document-type search by calling the button handler
    ''' directly. The KeyEventArgs is passed along as its EventArgs.
    ''' </summary>
    Private Sub txt_TipoDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown

        Try
            Select Case e.KeyCode
                Case Cd_Campo_Pesq
                    btn_TipoDoc_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
    Private Sub txt_TipoDoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress

        ' Each typed character is passed to Numeros as its character code, and the returned code
        ' replaces the key. Convert.ToChar throws if the result is outside the Char range.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Checks a typed document-type code against SEL_TIPO_DOCUMENTOS for the current company,
    ''' counting only active rows (X_ATIVO = 1). An unknown code cancels validation, so focus stays
    ''' in the box; a known code fills lbl_TipoDoc.
    ''' </summary>
    Private Sub txt_TipoDoc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating

        Try

            ' When the text equals txt_DescCampo, validation ends here and leaves the label and
            ' the error icon as they were.
            If txt_TipoDoc.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_TipoDoc.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                Application.DoEvents()

                Dim _Recordset As ADODB.Recordset
                _Recordset = New ADODB.Recordset

                Dim _Sql As String = ""
                ' Company and active flag are always part of the filter, so a code that exists
                ' only for another company or is inactive counts as not found.
                Dim _Filtro As String = "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                With _Recordset
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is needed for RecordCount to give the real row count;
                    ' ADO can report -1 with a forward-only server cursor.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                _Sql = "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO, CD_OPERACAO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE " & _Filtro

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, _Recordset, _Sql)
                _Sql = String.Empty

                With _Recordset

                    ' Zero rows sets the error icon and e.Cancel, which keeps the user in
                    ' txt_TipoDoc until the code is corrected or cleared.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value
                        ' Passing an empty message clears any error icon left from an earlier
                        ' failed attempt.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed in both branches before its reference is dropped.
                    .Close()

                End With

                _Recordset = Nothing

            Else
                ' A blank or non-numeric entry is accepted, and it clears both the description and
                ' the error.
                lbl_TipoDoc.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' frm_Nome is set to this form's Name before the lookup opens, so it names this form when
    ''' frm_PesqTipo_Documentos is shown.
    ''' </summary>
    Private Sub btn_TipoDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_TipoDoc.Click

        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
#End Region

#Region "dgv_Orcamentos"
    Private Sub dgv_Orcamentos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Orcamentos.Click
        Get_Detalhes_Orcamento()
    End Sub
    ''' <summary>
    ''' Picks the detail loader by the exact text of the selected detail tab; a tab with any other
    ''' text loads nothing.
    ''' </summary>
    Private Sub Get_Detalhes_Orcamento()

        Try

            Select Case tab_Orcamentos_Detalhes.SelectedTab.Text
                Case "Produtos"

                    Orcamento_Detalhes_Produtos()

                Case "Serviços"

                    Orcamento_Detalhes_Servicos()

                Case "Parcelas"

                    Orcamento_Detalhes_Parcelas()

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the items of the budget in the current grid row into
    ''' dgv_Orcamentos_Detalhamento_Produtos. If there is no current row, CurrentRow is Nothing,
    ''' reading it throws, and the Catch reports it.
    ''' </summary>
    Private Sub Orcamento_Detalhes_Produtos()

        ' A new DataSet is made on each call, so the Clear below runs on an empty set and nothing
        ' carries over between budgets.
        Dim _Bs_Produtos As BindingSource = New BindingSource
        Dim _Ds_Produtos As DataSet = New DataSet

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Orçamentos - Serviços."
            Application.DoEvents()
            ' For example, budget 7, entity 3 and branches "1;2" give "(CD_ORCAMENTO > 0) AND
            ' (CD_ORCAMENTO = 7) AND (CD_ENTIDADE = 3) AND (CD_FILIAL = 1 OR CD_FILIAL = 2)", plus
            ' the company term when Codigo_Usuario is not 0.
            Dim _Filtro As String = "(CD_ORCAMENTO > 0) AND (CD_ORCAMENTO = " & dgv_Orcamentos.CurrentRow.Cells("CD_ORCAMENTO").Value & ")"
            If Codigo_Usuario <> 0 Then _Filtro = _Filtro & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            If IsNumeric(txt_Entidade.Text) Then _Filtro = _Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            If Trim(txt_Filial.Text) <> "" Then
                ' If a branch code is invalid, Filtro_Filiais throws a FormatException, and the
                ' Catch below reports it before anything is rebound.
                _Filtro = _Filtro & " AND " & Filtro_Filiais(txt_Filial.Text)
            End If

            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' With both dates set, the items appear only if the budget's DT_EMISSAO lies in
                ' the range; otherwise the grid is empty even for a selected budget.
                _Filtro = _Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim __Recordset As New ADODB.Recordset
            Loading_Inicia(False)

            _Ds_Produtos.Clear()
            Set_Data_Pesquisa("SELECT * FROM DBO.SEL_ORCAMENTOS_ITENS WHERE (" & _Filtro & ")", _Ds_Produtos, "SEL_ORCAMENTOS_ITENS", 0)
            _Bs_Produtos.DataSource = _Ds_Produtos
            _Bs_Produtos.DataMember = _Ds_Produtos.Tables("SEL_ORCAMENTOS_ITENS").TableName
            nav_Bar.BindingSource = _Bs_Produtos
            dgv_Orcamentos_Detalhamento_Produtos.DataSource = _Bs_Produtos
            Loading_Fim(False)

            Dim _Ordenação = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try


    End Sub
    ''' <summary>
    ''' Does the same as the products loader for the budget's services, with the same company,
    ''' entity, branch and date filters and an explicit column list.
    ''' </summary>
    Private Sub Orcamento_Detalhes_Servicos()

        Dim _Bs_Servicos As BindingSource = New BindingSource
        Dim _Ds_Servicos As DataSet = New DataSet

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Orçamentos - Serviços."
            Application.DoEvents()
            Dim _Filtro As String = "(CD_ORCAMENTO > 0) AND (CD_ORCAMENTO = " & dgv_Orcamentos.CurrentRow.Cells("CD_ORCAMENTO").Value & ")"
            If Codigo_Usuario <> 0 Then _Filtro = _Filtro & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            If IsNumeric(txt_Entidade.Text) Then _Filtro = _Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            If Trim(txt_Filial.Text) <> "" Then
                _Filtro = _Filtro & " AND " & Filtro_Filiais(txt_Filial.Text)
            End If

            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                _Filtro = _Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim __Recordset As New ADODB.Recordset
            Loading_Inicia(False)

            _Ds_Servicos.Clear()
            ' The view is read with an explicit column list, so the services grid shows only these
            ' seven columns.
            Set_Data_Pesquisa("SELECT CD_ORCAMENTO, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_ORCAMENTOS_SERVICOS WHERE (" & _Filtro & ")", _Ds_Servicos, "SEL_ORCAMENTOS_SERVICOS", 0)
            _Bs_Servicos.DataSource = _Ds_Servicos
            _Bs_Servicos.DataMember = _Ds_Servicos.Tables("SEL_ORCAMENTOS_SERVICOS").TableName
            nav_Bar.BindingSource = _Bs_Servicos
            dgv_Orcamentos_Detalhamento_Servicos.DataSource = _Bs_Servicos
            Loading_Fim(False)

            Dim _Ordenação = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the budget's installments filtered only by the budget code. Entity, company, branch
    ''' and dates are not applied here.
    ''' </summary>
    Private Sub Orcamento_Detalhes_Parcelas()

        Dim _Bs_Parcelas As BindingSource = New BindingSource
        Dim _Ds_Parcelas As DataSet = New DataSet

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Orçamentos - Serviços."
            Application.DoEvents()

            Dim _Filtro As String = "(CD_ORCAMENTO > 0) AND (CD_ORCAMENTO = " & dgv_Orcamentos.CurrentRow.Cells("CD_ORCAMENTO").Value & ")"

            Dim __Recordset As New ADODB.Recordset
            Loading_Inicia(False)

            _Ds_Parcelas.Clear()
            Set_Data_Pesquisa("SELECT * FROM DBO.SEL_ORCAMENTOS_PARCELAS WHERE (" & _Filtro & ")", _Ds_Parcelas, "SEL_ORCAMENTOS_PARCELAS", 0)
            _Bs_Parcelas.DataSource = _Ds_Parcelas
            _Bs_Parcelas.DataMember = _Ds_Parcelas.Tables("SEL_ORCAMENTOS_PARCELAS").TableName
            nav_Bar.BindingSource = _Bs_Parcelas
            dgv_Orcamentos_Detalhamento_Parcelas.DataSource = _Bs_Parcelas
            Loading_Fim(False)

            Dim _Ordenação = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Turns a semicolon-separated list of branch codes into an OR clause; for example, "1; 5"
    ''' gives "(CD_FILIAL = 1 OR CD_FILIAL = 5)".
    ''' </summary>
    Private Function Filtro_Filiais(ByVal _Filiais As String) As String

        Dim _Resultado As String = ""

        ' Each part is trimmed and parsed as a Long. An empty part, as in "1;;2" or a trailing
        ' ";", fails to parse and throws, and so does an empty input.
        For Each _Parte As String In _Filiais.Split(";"c)
            Dim _Codigo As Long
            If Not Long.TryParse(Trim(_Parte), _Codigo) Then
                Throw New FormatException("Código de filial inválido: " & _Parte)
            End If
            If _Resultado <> "" Then _Resultado = _Resultado & " OR "
            ' The SQL is built from the parsed number rather than the typed text, so " 01 "
            ' becomes "CD_FILIAL = 1".
            _Resultado = _Resultado & "CD_FILIAL = " & _Codigo.ToString()
        Next

        ' The parentheses keep the ORs grouped, so the caller's AND joins against the whole branch
        ' list rather than only its first term.
        Return "(" & _Resultado & ")"

    End Function
#End Region

End Class
