' Validates and saves one CME accounting configuration to TBL_CME_CONTABILIZACAO through the
' form's ADODB recordset TbFilial, and clears the accounting-table inputs. Gravar first checks
' required fields and duplicates. It then inserts a row when lbl_Cod holds no number, or updates
' the recordset's current row when it does. It copies each numeric table-code box into its column
' and writes NULL for blank or non-numeric boxes. After Update it fills lbl_Cod with the new
' identity on insert and calls Localizar to reload. The two clearing helpers blank the code boxes
' and their description labels, split between the multiple table and the purchase and sale tables.
Imports ADODB

Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

#Region "Roteiro de Gravacao"

    ''' <summary>
    ''' Returns silently, with nothing written, when the save button is disabled. It also returns
    ''' after a message when validation fails. Any exception during the write cancels the pending
    ''' row and goes to Trata_Erros instead of propagating.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try

            ' A disabled save button means the form is not in an editable state, so a save
            ' shortcut or call from elsewhere does nothing.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Tabbing out of the focused control lets its leave and validation handlers run, so
            ' its value and any error-provider mark are in place before the checks below. DoEvents
            ' processes that key and repaints the status text.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The duplicate check runs only for a new record, when lbl_Cod is not numeric. AndAlso
            ' keeps Verifica_Duplicidade from being called when an existing record is being
            ' edited.
            If Not IsNumeric(lbl_Cod.Text) AndAlso Verifica_Duplicidade() Then
                MsgBox("Impossível Salvar! O CME já possui Configuração de Contabilização.", MsgBoxStyle.Critical, My.Application.Info.Title)
                txt_Filial.Focus()
                Exit Sub
            End If

            ' Missing fields are only flagged here, not returned on. Both filial and CME can be
            ' marked in one pass before the single check below.
            If Trim(txt_Filial.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(ed_Cme.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Cme, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Checks every error mark on the form, including marks left by other field validators,
            ' not only the two just set. On failure the user gets one message and focus moves to
            ' the first flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbFilial

                Dim clausula As String

                ' State 0 is the closed state. Opening on CD_CONTABILIZACAO = 0 gives the table's
                ' columns with an empty or near-empty row set, ready for AddNew. When the
                ' recordset is already open it is reused as is, so an edit writes to whatever row
                ' it is currently positioned on.
                If .State = 0 Then
                    clausula = "SELECT * FROM DBO.TBL_CME_CONTABILIZACAO WHERE (CD_CONTABILIZACAO = 0)"
                    .Open(clausula, , 2, 2) '  CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic
                    clausula = String.Empty
                End If

                ' A non-numeric lbl_Cod marks an insert. CD_USUARIO records the creating user only
                ' on insert, while CD_USUARIOAT below is overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' Filial and CME text are assigned unconverted, leaving type conversion to ADO.
                ' Both were required non-blank above.
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_CME").Value = ed_Cme.Text

                ' Every optional table code follows this pattern. For example, "15" stores 15,
                ' while "" or "abc" stores NULL. Clearing a box and saving therefore removes that
                ' link from the record.
                If IsNumeric(txtTabelaContabilMultipla.Text) Then
                    .Fields("CD_TABELA_CONTABIL_MULTIPLA").Value = txtTabelaContabilMultipla.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_MULTIPLA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_Principal.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS").Value = txt_Vendas_Principal.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_ICMS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_ICMS").Value = txt_Vendas_ICMS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_ICMS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_PIS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_PIS").Value = txt_Vendas_PIS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_PIS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_COFINS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_COFINS").Value = txt_Vendas_COFINS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_COFINS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_ISS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_ISS").Value = txt_Vendas_ISS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_ISS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_ST.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_SIT_TRIBUTARIA").Value = txt_Vendas_ST.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_SIT_TRIBUTARIA").Value = DBNull.Value
                End If

                ' Purchase-side codes follow the same NULL-on-non-numeric rule as the sale-side
                ' codes above.
                If IsNumeric(txt_Compras_Principal.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS").Value = txt_Compras_Principal.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_ICMS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_ICMS").Value = txt_Compras_ICMS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_ICMS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_PIS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_PIS").Value = txt_Compras_PIS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_PIS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_COFINS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_COFINS").Value = txt_Compras_COFINS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_COFINS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_Funrural.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_FUNRURAL").Value = txt_Compras_Funrural.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_FUNRURAL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_ST.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_SIT_TRIBUTARIA").Value = txt_Compras_ST.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_SIT_TRIBUTARIA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_IPI.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_IPI").Value = txt_Compras_IPI.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_IPI").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_IPI.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_IPI").Value = txt_Vendas_IPI.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_IPI").Value = DBNull.Value
                End If

                ' The withheld-tax sale codes come from the txt_Vendas_Retido_ boxes, singular,
                ' while their columns use RETIDOS. The purchase boxes further down use
                ' txt_Compras_Retidos_.
                If IsNumeric(txt_Vendas_Retidos.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS").Value = txt_Vendas_Retidos.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_Retido_ISS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_ISS").Value = txt_Vendas_Retido_ISS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_ISS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_Retido_INSS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_INSS").Value = txt_Vendas_Retido_INSS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_INSS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_Retido_IRRF.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_IRRF").Value = txt_Vendas_Retido_IRRF.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_IRRF").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_Retido_PIS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_PIS").Value = txt_Vendas_Retido_PIS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_PIS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_Retido_COFINS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_COFINS").Value = txt_Vendas_Retido_COFINS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_COFINS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendas_Retido_CSLL.Text) Then
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_CSLL").Value = txt_Vendas_Retido_CSLL.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_CSLL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_Retidos_ISS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_ISS").Value = txt_Compras_Retidos_ISS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_ISS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_Retidos_INSS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_INSS").Value = txt_Compras_Retidos_INSS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_INSS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_Retidos_IRRF.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_IRRF").Value = txt_Compras_Retidos_IRRF.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_IRRF").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_Retidos_PIS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_PIS").Value = txt_Compras_Retidos_PIS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_PIS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_Retidos_COFINS.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_COFINS").Value = txt_Compras_Retidos_COFINS.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_COFINS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_Retidos_CSLL.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_CSLL").Value = txt_Compras_Retidos_CSLL.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_CSLL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Compras_Retidos.Text) Then
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS").Value = txt_Compras_Retidos.Text
                Else
                    .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS").Value = DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor. Update then writes
                ' either the new row or the changes to the current row in one call.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' On insert lbl_Cod is still non-numeric at this point, so the identity is fetched
            ' only after Update has created the row. Fetching it earlier would find no new key.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_CME_CONTABILIZACAO")
            End If

            ' CLng throws if lbl_Cod is still not numeric, for example if the identity lookup
            ' returned nothing usable. That lands in the Catch below after the row was already
            ' written. Localizar then reloads the saved record using Codigo_Pesquisado.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is the open state. CancelUpdate is attempted only when the recordset sits on
            ' a real row, not BOF or EOF. It discards a pending AddNew or half-filled edit so the
            ' shared recordset does not carry it into the next save. Trata_Erros receives the
            ' message plus the name of this method.
            If TbFilial.State = 1 AndAlso Not TbFilial.BOF AndAlso Not TbFilial.EOF Then TbFilial.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "funcoes internas"

    ''' <summary>
    ''' Clears the multiple accounting table's code and description. A following save then stores
    ''' NULL in CD_TABELA_CONTABIL_MULTIPLA.
    ''' </summary>
    Private Sub LimparTabelaContabilMultipla()
        txtTabelaContabilMultipla.Text = ""
        lblTabelaContabilMultipla.Text = ""
    End Sub

    ''' <summary>
    ''' Blanks every purchase and sale table-code box with its matching description label. It leaves
    ''' the multiple table box alone, since that has its own helper. A save right after this stores
    ''' NULL in all of these columns.
    ''' </summary>
    Private Sub LimparTabelasContabeis()
        txt_Compras_COFINS.Text = ""
        txt_Compras_Funrural.Text = ""
        txt_Compras_ICMS.Text = ""
        txt_Compras_IPI.Text = ""
        txt_Compras_PIS.Text = ""
        txt_Compras_Principal.Text = ""
        txt_Compras_Retidos.Text = ""
        txt_Compras_Retidos_COFINS.Text = ""
        txt_Compras_Retidos_CSLL.Text = ""
        txt_Compras_Retidos_INSS.Text = ""
        txt_Compras_Retidos_IRRF.Text = ""
        txt_Compras_Retidos_ISS.Text = ""
        txt_Compras_Retidos_PIS.Text = ""
        txt_Compras_ST.Text = ""

        lbl_Compras_COFINS.Text = ""
        lbl_Compras_Funrural.Text = ""
        lbl_Compras_ICMS.Text = ""
        lbl_Compras_IPI.Text = ""
        lbl_Compras_PIS.Text = ""
        lbl_Compras_Principal.Text = ""
        lbl_Compras_Retidos.Text = ""
        lbl_Compras_Retidos_COFINS.Text = ""
        lbl_Compras_Retidos_CSLL.Text = ""
        lbl_Compras_Retidos_INSS.Text = ""
        lbl_Compras_Retidos_IRRF.Text = ""
        lbl_Compras_Retidos_ISS.Text = ""
        lbl_Compras_Retidos_PIS.Text = ""
        lbl_Compras_ST.Text = ""

        txt_Vendas_COFINS.Text = ""
        txt_Vendas_ICMS.Text = ""
        txt_Vendas_IPI.Text = ""
        txt_Vendas_ISS.Text = ""
        txt_Vendas_PIS.Text = ""
        txt_Vendas_Principal.Text = ""
        txt_Vendas_Retidos.Text = ""
        txt_Vendas_Retido_COFINS.Text = ""
        txt_Vendas_Retido_CSLL.Text = ""
        txt_Vendas_Retido_INSS.Text = ""
        txt_Vendas_Retido_IRRF.Text = ""
        txt_Vendas_Retido_ISS.Text = ""
        txt_Vendas_Retido_PIS.Text = ""
        txt_Vendas_ST.Text = ""

        lbl_Vendas_COFINS.Text = ""
        lbl_Vendas_ICMS.Text = ""
        lbl_Vendas_IPI.Text = ""
        lbl_Vendas_ISS.Text = ""
        lbl_Vendas_PIS.Text = ""
        lbl_Vendas_Principal.Text = ""
        lbl_Vendas_Retidos.Text = ""
        lbl_Vendas_Retido_COFINS.Text = ""
        lbl_Vendas_Retido_CSLL.Text = ""
        lbl_Vendas_Retido_INSS.Text = ""
        lbl_Vendas_Retido_IRRF.Text = ""
        lbl_Vendas_Retido_ISS.Text = ""
        lbl_Vendas_Retido_PIS.Text = ""
        lbl_Vendas_ST.Text = ""

    End Sub

#End Region

End Class
