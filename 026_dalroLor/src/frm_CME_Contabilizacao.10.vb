' Loads one row of the SEL_CME_CONTABILIZACAO view into this form's code text boxes and
' description labels. Localizar reads the shared Codigo_Pesquisado and frm_Nome values set by its
' caller and picks a query based on the caller. It then fills the controls from the shared
' TbFilial recordset and puts the buttons into the record-shown state through Controla_Botoes.
' When called from frm_CME and no row exists for that CME and filial, it prefills the filial and
' CME fields so a new entry can be typed instead. Both shared values are cleared as the method
' runs, so each search code is used only once.
Imports ADODB
Imports System.ComponentModel
Imports System.Data.SqlClient


Partial Public Class frm_CME_Contabilizacao
    Inherits Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum enumAcoes As Byte
        ''' <summary>
        ''' This is the only member declared here; Localizar passes it to Controla_Botoes once the
        ''' form has been filled.
        ''' </summary>
        enum_Consulta = 4
    End Enum


    ''' <summary>
    ''' Precondition: Codigo_Pesquisado holds the key to look up and frm_Nome names the caller. With
    ''' frm_Nome equal to "frm_CME" the key is a CD_CME value for the current Codigo_Filial;
    ''' otherwise it is a CD_CONTABILIZACAO value.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' Zero means no search is pending. The method resets the code to 0 right after each
            ' query, so a repeated call without a new code returns here and leaves the form
            ' untouched.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the blocking query; without it the
            ' message may only appear after the method has finished.
            Application.DoEvents()

            ' Loading_Fim is paired with this call on the not-found path below.
            Call Loading_Inicia()

            Dim Sql As String

            With TbFilial
                ' State 1 is ADODB's adStateOpen. TbFilial is reused between calls, and opening a
                ' recordset that is already open raises an error, so it is closed first.
                If .State = 1 Then .Close()

                ' The caller's name decides which column the search key is matched against.
                Select Case frm_Nome
                    Case "frm_CME"

                        ' Example: Codigo_Pesquisado 15 and Codigo_Filial 2 give "... WHERE
                        ' (CD_CME = 15) AND (CD_FILIAL = 2)". Both values are concatenated
                        ' unquoted, so they must be numeric.
                        Sql = "SELECT * FROM DBO.SEL_CME_CONTABILIZACAO WHERE (CD_CME = " & Codigo_Pesquisado & ")" &
                                                                    " AND (CD_FILIAL = " & Codigo_Filial & ")"


                        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                        ' The key is consumed as soon as the query is open, so the zero check at
                        ' the top stops later calls until a caller sets a new code.
                        Codigo_Pesquisado = 0 : Sql = String.Empty

                        ' A RecordCount of zero or less is treated as no assignment for this CME
                        ' and filial. In that case the form is prepared for a new entry instead of
                        ' showing data.
                        If .RecordCount <= 0 Then

                            ' frm_Nome is cleared here as well because this path exits before the
                            ' clearing at the end of the method.
                            frm_Nome = ""

                            Dim cancel As CancelEventArgs = New CancelEventArgs
                            txt_Filial.Text = Codigo_Filial
                            ' Setting txt_Filial and then invoking its Validating handler directly
                            ' runs the same logic as a user leaving that field. The
                            ' CancelEventArgs result is not examined afterwards.
                            Call txt_Filial_Validating(Me, cancel)

                            ' The CME code and description come from the open frm_CME form's
                            ' controls, not from the database.
                            Me.ed_Cme.Text = frm_CME.txt_Codigo.Text
                            Me.lbl_CME.Text = frm_CME.txt_Natureza.Text

                            ' This ends the loading state started above before the early exit.
                            Call Loading_Fim()
                            Exit Sub

                        End If

                    ' Any caller other than frm_CME, including an empty frm_Nome, searches by the
                    ' assignment's own code.
                    Case Else

                        ' Example: Codigo_Pesquisado 7 gives "... WHERE (CD_CONTABILIZACAO = 7)".
                        ' This branch goes straight on to reading fields, and any exception from
                        ' those reads is reported by the Catch block.
                        Sql = "SELECT * FROM DBO.SEL_CME_CONTABILIZACAO WHERE (CD_CONTABILIZACAO = " & Codigo_Pesquisado & ")"

                        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                        Codigo_Pesquisado = 0 : Sql = String.Empty

                End Select

                ' Only the current row is read. Each code is copied only when IsNumeric accepts
                ' it, so a DBNull column leaves the control's previous text in place instead of
                ' clearing it.
                If IsNumeric(.Fields("CD_CONTABILIZACAO").Value) = True Then _
                   Me.lbl_Cod.Text = .Fields("CD_CONTABILIZACAO").Value

                If IsNumeric(.Fields("CD_FILIAL").Value) = True Then _
                   Me.txt_Filial.Text = .Fields("CD_FILIAL").Value

                If IsNumeric(.Fields("CD_CME").Value) = True Then _
                   Me.ed_Cme.Text = .Fields("CD_CME").Value

                ' Code columns fill text boxes here. The matching DS_ description columns fill the
                ' corresponding labels in the second pass below.
                If IsNumeric(.Fields("CD_TABELA_CONTABIL_MULTIPLA").Value) = True Then _
                   Me.txtTabelaContabilMultipla.Text = .Fields("CD_TABELA_CONTABIL_MULTIPLA").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS").Value) = True Then _
                   Me.txt_Vendas_Principal.Text = .Fields("CD_TABELA_CONTABIL_VENDAS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_ICMS").Value) = True Then _
                   Me.txt_Vendas_ICMS.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_ICMS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_PIS").Value) = True Then _
                   Me.txt_Vendas_PIS.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_PIS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_IPI").Value) = True Then _
                   Me.txt_Vendas_IPI.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_IPI").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_COFINS").Value) = True Then _
                   Me.txt_Vendas_COFINS.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_COFINS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_ISS").Value) = True Then _
                   Me.txt_Vendas_ISS.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_ISS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_SIT_TRIBUTARIA").Value) = True Then _
                   Me.txt_Vendas_ST.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_SIT_TRIBUTARIA").Value

                ' Sales codes end with the retained entry. The purchase codes follow with the same
                ' numeric guard.
                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS").Value) = True Then _
                  Me.txt_Vendas_Retidos.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS").Value) = True Then _
                   Me.txt_Compras_Principal.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_ICMS").Value) = True Then _
                   Me.txt_Compras_ICMS.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_ICMS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_PIS").Value) = True Then _
                   Me.txt_Compras_PIS.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_PIS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_COFINS").Value) = True Then _
                   Me.txt_Compras_COFINS.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_COFINS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_FUNRURAL").Value) = True Then _
                   Me.txt_Compras_Funrural.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_FUNRURAL").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_SIT_TRIBUTARIA").Value) = True Then _
                   Me.txt_Compras_ST.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_SIT_TRIBUTARIA").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_IPI").Value) = True Then _
                   Me.txt_Compras_IPI.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_IPI").Value

                ' IsDate skips DBNull dates. The value is shown through VB's default
                ' date-to-string conversion, so its format follows the machine's culture settings.
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then _
                   Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then _
                   Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value


                ' These are the individual retained-tax codes, first for sales and then for
                ' purchases, each copied only when numeric.
                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_ISS").Value) = True Then _
                   Me.txt_Vendas_Retido_ISS.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_ISS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_INSS").Value) = True Then _
                   Me.txt_Vendas_Retido_INSS.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_INSS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_IRRF").Value) = True Then _
                   Me.txt_Vendas_Retido_IRRF.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_IRRF").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_PIS").Value) = True Then _
                   Me.txt_Vendas_Retido_PIS.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_PIS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_COFINS").Value) = True Then _
                   Me.txt_Vendas_Retido_COFINS.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_COFINS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_CSLL").Value) = True Then _
                   Me.txt_Vendas_Retido_CSLL.Text = .Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_CSLL").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_ISS").Value) = True Then _
                   Me.txt_Compras_Retidos_ISS.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_ISS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_INSS").Value) = True Then _
                   Me.txt_Compras_Retidos_INSS.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_INSS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_IRRF").Value) = True Then _
                   Me.txt_Compras_Retidos_IRRF.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_IRRF").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_PIS").Value) = True Then _
                   Me.txt_Compras_Retidos_PIS.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_PIS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_COFINS").Value) = True Then _
                   Me.txt_Compras_Retidos_COFINS.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_COFINS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_CSLL").Value) = True Then _
                   Me.txt_Compras_Retidos_CSLL.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_CSLL").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS").Value) = True Then _
                  Me.txt_Compras_Retidos.Text = .Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS").Value


                ' The status changes before descriptions are copied, and DoEvents repaints it
                ' again.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Descriptions are guarded with IsDBNull instead of IsNumeric, so any non-null
                ' value replaces the label text.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then _
                    Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then _
                   Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If IsDBNull(.Fields("DS_CME").Value) = False Then _
                    Me.lbl_CME.Text = .Fields("DS_CME").Value

                If IsDBNull(.Fields("DS_FILIAL").Value) = False Then _
                    Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_MULTIPLA").Value) = False Then _
                    Me.lblTabelaContabilMultipla.Text = .Fields("DS_TABELA_CONTABIL_MULTIPLA").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_VENDAS").Value) = False Then _
                    Me.lbl_Vendas_Principal.Text = .Fields("DS_TABELA_CONTABIL_VENDAS").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_VENDAS_ICMS").Value) = False Then _
                   Me.lbl_Vendas_ICMS.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_ICMS").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_VENDAS_PIS").Value) = False Then _
                   Me.lbl_Vendas_PIS.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_PIS").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_VENDAS_IPI").Value) = False Then _
                   Me.lbl_Vendas_IPI.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_IPI").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_VENDAS_COFINS").Value) = False Then _
                   Me.lbl_Vendas_COFINS.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_COFINS").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_VENDAS_ISS").Value) = False Then _
                   Me.lbl_Vendas_ISS.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_ISS").Value

                ' The ST description column is named DS_..._VENDAS_ST, while its code column is
                ' CD_..._VENDAS_SIT_TRIBUTARIA. Both names must match the view.
                If IsDBNull(.Fields("DS_TABELA_CONTABIL_VENDAS_ST").Value) = False Then _
                   Me.lbl_Vendas_ST.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_ST").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_VENDAS_RETIDOS").Value) = False Then _
                   Me.lbl_Vendas_Retidos.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_RETIDOS").Value


                If IsDBNull(.Fields("DS_TABELA_CONTABIL_COMPRAS").Value) = False Then _
                   Me.lbl_Compras_Principal.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_COMPRAS_ICMS").Value) = False Then _
                    Me.lbl_Compras_ICMS.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_ICMS").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_COMPRAS_PIS").Value) = False Then _
                    Me.lbl_Compras_PIS.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_PIS").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_COMPRAS_IPI").Value) = False Then _
                  Me.lbl_Compras_IPI.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_IPI").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_COMPRAS_COFINS").Value) = False Then _
                    Me.lbl_Compras_COFINS.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_COFINS").Value

                If IsDBNull(.Fields("DS_TABELA_CONTABIL_COMPRAS_FUNRURAL").Value) = False Then _
                    Me.lbl_Compras_Funrural.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_FUNRURAL").Value

                ' The purchases ST description likewise uses _ST, against the code column's
                ' _SIT_TRIBUTARIA suffix.
                If IsDBNull(.Fields("DS_TABELA_CONTABIL_COMPRAS_ST").Value) = False Then _
                   Me.lbl_Compras_ST.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_ST").Value


                ' For the retained-tax pairs, the label is filled only when the matching CD_
                ' column is numeric, not when the DS_ column is non-null. A label therefore
                ' changes only when its code is present.
                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_ISS").Value) = True Then _
                   Me.lbl_Vendas_Retido_ISS.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_RETIDOS_ISS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_INSS").Value) = True Then _
                   Me.lbl_Vendas_Retido_INSS.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_RETIDOS_INSS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_IRRF").Value) = True Then _
                   Me.lbl_Vendas_Retido_IRRF.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_RETIDOS_IRRF").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_PIS").Value) = True Then _
                   Me.lbl_Vendas_Retido_PIS.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_RETIDOS_PIS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_COFINS").Value) = True Then _
                   Me.lbl_Vendas_Retido_COFINS.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_RETIDOS_COFINS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_VENDAS_RETIDOS_CSLL").Value) = True Then _
                   Me.lbl_Vendas_Retido_CSLL.Text = .Fields("DS_TABELA_CONTABIL_VENDAS_RETIDOS_CSLL").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_ISS").Value) = True Then _
                   Me.lbl_Compras_Retidos_ISS.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_RETIDOS_ISS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_INSS").Value) = True Then _
                   Me.lbl_Compras_Retidos_INSS.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_RETIDOS_INSS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_IRRF").Value) = True Then _
                   Me.lbl_Compras_Retidos_IRRF.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_RETIDOS_IRRF").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_PIS").Value) = True Then _
                   Me.lbl_Compras_Retidos_PIS.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_RETIDOS_PIS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_COFINS").Value) = True Then _
                   Me.lbl_Compras_Retidos_COFINS.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_RETIDOS_COFINS").Value

                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS_CSLL").Value) = True Then _
                   Me.lbl_Compras_Retidos_CSLL.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_RETIDOS_CSLL").Value

                ' This is the last description pair. After it, every control backed by the row has
                ' been set or left unchanged.
                If IsNumeric(.Fields("CD_TABELA_CONTABIL_COMPRAS_RETIDOS").Value) = True Then _
                   Me.lbl_Compras_Retidos.Text = .Fields("DS_TABELA_CONTABIL_COMPRAS_RETIDOS").Value


            End With

            ' Runs only on the path where a row was displayed. The not-found path exits before
            ' this, so the buttons stay in whatever state they had.
            Call Controla_Botoes(enumAcoes.enum_Consulta)

            frm_Principal.st_Status.Text = "Pronto."

            ' Clearing frm_Nome makes the next search use the CD_CONTABILIZACAO branch unless a
            ' caller sets the name again.
            frm_Nome = String.Empty

        Catch ex As Exception
            ' Errors from the query or any field read go to Trata_Erros with the message, this
            ' method's name and the form name. The status bar keeps whichever message was set
            ' last.
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)
        End Try
    End Sub

End Class
