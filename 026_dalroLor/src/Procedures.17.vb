' Implements a per-record edit lock kept in two columns of an ADO recordset,
' NR_REGISTRO_BLOQUEADO_EDICAO and CD_USUARIO_EDITANDO_REGISTRO, and shows its state on a toolbar
' button of the calling form. Set_Registro_Bloqueado re-reads the record and decides whether the
' current user may take, keep or release the lock. It writes the columns back and picks the button
' image from the image list on frm_Principal. After each write it calls atualizaMD5, which cuts
' the WHERE filter out of the recordset's SQL and passes it, with a table name, to GravarMD5. Both
' routines rely on state in Variaveis: the global enable flag, the current user code and the
' X_Autorizou_Credito override.
Imports ADODB
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports System.Data.SqlClient
Imports System.Reflection

Imports System.Net.Mail
Imports Microsoft.Win32
Imports System.Linq
Imports Newtonsoft.Json
Imports MRG.Controls.UI
Imports MRG.Controls.UI.MessageBox
Imports Mivorio.Empresarial.BD
Imports System.Type
Imports AutoMapper
Partial Module Procedures
    ''' <summary>
    ''' Returns True only when mode 1 finds the record locked by another user and no override is
    ''' pending. Every other path returns False, including the disabled flag, an unlisted form and a
    ''' closed recordset. A Nr_Tipo_Registro of 1 takes a free lock. Any other value releases a lock
    ''' the current user holds. A value of 2 also reports another user's lock, or takes it over when
    ''' the override is set. A value of 0 then forces image 0. No column is written unless
    ''' X_Bloquear is True.
    ''' </summary>
    Function Set_Registro_Bloqueado(X_Bloquear As Boolean, Nr_Tipo_Registro As Integer, Dados As Recordset, Formulario As Form) As Boolean
        Set_Registro_Bloqueado = False

        Try
            ' Global switch: when it is off, nothing is read, written or shown.
            If Not Variaveis.X_Bloquear_Registros_Edicao Then Return False

            ' The match is on the form's Name property. A form missing from this list does nothing
            ' and returns False.
            Select Case Formulario.Name
                Case "frm_NotaFiscal_Entrada", "frm_Compras_Ordem_Compra", "frm_Compras_Solicitacao", "frm_Compras_Cotacao", "frm_Pedidos", "frm_Requisicao",
                    "frm_Pedidos_Balcao", "frm_Ordem_Servico", "frm_Orcamentos", "frm_Orcamentos_Balcao", "frm_Ordem_Servico_Simplificado", "frm_Pedidos_Rapido",
                    "frm_Busca_Pedidos_Pendentes", "frm_Outras_Notas", "frm_Notas_Faturamento",
                    "frm_Outras_Notas_Itens", "frm_Outras_Servicos", "frm_Outras_Notas_Parcelas",
                    "frm_Notas_Faturamento_Itens", "frm_Notas_Faturamento_Servicos", "frm_Notas_Faturamento_Parcelas"

                    frm_Principal.st_Status.Text = "Aguarde... Configurando Registro Bloqueado."

                    ' DoEvents processes pending window messages, so the status text paints before
                    ' the blocking database work starts.
                    System.Windows.Forms.Application.DoEvents()

                    ' Only top-level controls are scanned, so a ToolStrip nested inside a panel is
                    ' not found. Controls are late-bound through Object, which means Items and
                    ' Name are resolved at run time.
                    For Each MyControl As Object In Formulario.Controls
                        If TypeName(MyControl) = "ToolStrip" Or TypeName(MyControl) = "BindingNavigator" Then
                            For i As Integer = 0 To (MyControl.Items.Count - 1)
                                If MyControl.Items(i).Name = "btn_Registro_Bloqueado_Edicao" Then
                                    With MyControl.Items(i)
                                        .ToolTipText = "Registro Bloqueado [Vermelho - Está em Edição por Outro Usuário]"

                                        ' A closed recordset ends the whole function with False,
                                        ' after the tooltip has already been set.
                                        If Dados.State = ObjectStateEnum.adStateClosed Then Exit Function

                                        ' This is a second reference to the same Recordset object,
                                        ' not a copy, so the Requery below also refreshes Dados.
                                        Dim Dados_Bloqueio As Recordset = Dados

                                        With Dados_Bloqueio
                                            ' Requery reloads the row from the database. The lock
                                            ' columns then show other users' changes, not the
                                            ' values loaded when the form opened.
                                            .Requery()

                                            ' An empty result set shows image 0 and writes
                                            ' nothing.
                                            If .RecordCount > 0 Then
                                                If Nr_Tipo_Registro = 1 Then
                                                    ' A lock counts as present only when both columns
                                                    ' are numeric; DBNull in either column means
                                                    ' unlocked. The And operator evaluates both sides
                                                    ' even when the first is False.
                                                    If IsNumeric(.Fields("NR_REGISTRO_BLOQUEADO_EDICAO").Value) And
                                                       IsNumeric(.Fields("CD_USUARIO_EDITANDO_REGISTRO").Value) Then
                                                        If .Fields("CD_USUARIO_EDITANDO_REGISTRO").Value = Variaveis.Codigo_Usuario Then
                                                            MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(1)
                                                        Else
                                                            ' X_Autorizou_Credito works as a one-shot override.
                                                            ' When it is set, another user's lock is taken over
                                                            ' instead of refused. The flag is cleared before the
                                                            ' write, so the next call refuses again.
                                                            If Not Variaveis.X_Autorizou_Credito Then
                                                                Set_Registro_Bloqueado = True
                                                                MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(2)
                                                                frm_Principal.st_Status.Text = "Aguarde... Buscando Código Usuário Edição Dados."
                                                                System.Windows.Forms.Application.DoEvents()

                                                                ' Looks up the login of the locking user by its code
                                                                ' in TBL_USUARIOS, so the message can name that
                                                                ' user.
                                                                Dim Codigo_Usuario As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, "", "DS_LOGIN", "TBL_USUARIOS", "CD_CODUSUARIO = " & .Fields("CD_USUARIO_EDITANDO_REGISTRO").Value, "", "")

                                                                MsgBox("REGISTRO BLOQUEADO!" & vbNewLine &
                                                                       "OS DADOS ATUAIS ESTÃO SENDO EDITADOS POR OUTRO USUÁRIO." & vbNewLine &
                                                                       "CÓDIGO USUÁRIO: " & Codigo_Usuario, vbExclamation, My.Application.Info.Title)

                                                                Codigo_Usuario = String.Empty
                                                            Else
                                                                If X_Bloquear Then
                                                                    Variaveis.X_Autorizou_Credito = False

                                                                    .Fields("NR_REGISTRO_BLOQUEADO_EDICAO").Value = 1
                                                                    .Fields("CD_USUARIO_EDITANDO_REGISTRO").Value = Variaveis.Codigo_Usuario

                                                                    ' Update saves the lock columns and Requery reloads
                                                                    ' the row. Only after both is atualizaMD5 called
                                                                    ' with the refreshed recordset.
                                                                    .Update()

                                                                    Dados.Requery()

                                                                    atualizaMD5(Formulario, Dados)

                                                                    MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(1)
                                                                End If
                                                            End If
                                                        End If
                                                    Else
                                                        ' No lock is present here. With X_Bloquear the
                                                        ' current user claims the record. Without it nothing
                                                        ' is written and the button image stays as it was.
                                                        If X_Bloquear Then
                                                            .Fields("NR_REGISTRO_BLOQUEADO_EDICAO").Value = 1
                                                            .Fields("CD_USUARIO_EDITANDO_REGISTRO").Value = Variaveis.Codigo_Usuario
                                                            MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(1)

                                                            .Update()

                                                            Dados.Requery()

                                                            atualizaMD5(Formulario, Dados)
                                                        End If
                                                    End If
                                                Else
                                                    ' Every mode other than 1 takes this branch.
                                                    If IsNumeric(.Fields("NR_REGISTRO_BLOQUEADO_EDICAO").Value) And
                                                       IsNumeric(.Fields("CD_USUARIO_EDITANDO_REGISTRO").Value) Then
                                                        ' Release path: the columns go back to DBNull only
                                                        ' when the current user holds the lock and
                                                        ' X_Bloquear is True.
                                                        If .Fields("CD_USUARIO_EDITANDO_REGISTRO").Value = Variaveis.Codigo_Usuario AndAlso X_Bloquear Then
                                                            .Fields("NR_REGISTRO_BLOQUEADO_EDICAO").Value = DBNull.Value
                                                            .Fields("CD_USUARIO_EDITANDO_REGISTRO").Value = DBNull.Value

                                                            .Update()

                                                            Dados.Requery()

                                                            atualizaMD5(Formulario, Dados)

                                                            MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(1)
                                                        ElseIf Nr_Tipo_Registro = 2 Then
                                                            ' Unlike the same refusal in mode 1, this one shows
                                                            ' the message but leaves the return value False.
                                                            If Not Variaveis.X_Autorizou_Credito Then
                                                                MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(2)
                                                                frm_Principal.st_Status.Text = "Aguarde... Buscando Código Usuário Edição Dados."
                                                                System.Windows.Forms.Application.DoEvents()

                                                                Dim Codigo_Usuario As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, "", "DS_LOGIN", "TBL_USUARIOS", "CD_CODUSUARIO = " & .Fields("CD_USUARIO_EDITANDO_REGISTRO").Value, "", "")

                                                                MsgBox("REGISTRO BLOQUEADO!" & vbNewLine &
                                                                       "OS DADOS ATUAIS ESTÃO SENDO EDITADOS POR OUTRO USUÁRIO." & vbNewLine &
                                                                       "CÓDIGO USUÁRIO: " & Codigo_Usuario, vbExclamation, My.Application.Info.Title)

                                                                Codigo_Usuario = String.Empty
                                                            Else
                                                                If X_Bloquear Then
                                                                    Variaveis.X_Autorizou_Credito = False

                                                                    .Fields("NR_REGISTRO_BLOQUEADO_EDICAO").Value = 1
                                                                    .Fields("CD_USUARIO_EDITANDO_REGISTRO").Value = Variaveis.Codigo_Usuario

                                                                    .Update()

                                                                    Dados.Requery()

                                                                    atualizaMD5(Formulario, Dados)

                                                                    MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(1)
                                                                End If
                                                            End If
                                                        End If

                                                        ' Mode 0 always ends on image 0 here, replacing the
                                                        ' image set by a release above.
                                                        If Nr_Tipo_Registro = 0 Then
                                                            MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(0)
                                                        End If
                                                    Else
                                                        ' Unlocked record: mode 0 shows image 0 and any
                                                        ' other mode shows image 1. Nothing is written.
                                                        If Nr_Tipo_Registro = 0 Then
                                                            MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(0)
                                                        Else
                                                            MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(1)
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                MyControl.Items(i).Image = frm_Principal.img_Registro_Bloqueado.Images(0)
                                            End If
                                        End With

                                        ' Drops only the local alias; Dados itself stays open for
                                        ' the caller.
                                        Dados_Bloqueio = Nothing

                                        System.Windows.Forms.Application.DoEvents()
                                    End With
                                End If
                            Next i
                        End If
                    Next

            End Select

        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the method name. The function then
            ' returns whatever value it held when the exception occurred.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Uses everything after the first WHERE in the recordset's SQL Source as the row filter. It
    ''' passes that filter, with a table chosen from the form caption, to GravarMD5. A caption
    ''' matching none of the texts below produces no call.
    ''' </summary>
    Private Sub atualizaMD5(formulario As Form, dados As Recordset)
        If formulario Is Nothing OrElse dados Is Nothing Then Exit Sub

        ' For a Source of SELECT * FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = 7, the result is "
        ' CD_ORCAMENTO = 7", leading space included. The search is case-sensitive. With no WHERE,
        ' IndexOf returns -1, so the substring starts at index 4 and part of the SQL text itself
        ' is passed.
        Dim dadosIncluidos = (dados.Source.ToString).Substring((dados.Source.ToString.IndexOf("WHERE") + Len("WHERE")))

        If formulario.Text.Contains("Ordem de Serviço") Then GravarMD5(dadosIncluidos, "TBL_ORDEM_SERVICO", "")
        ' A caption containing Ordem de Serviço - Simplificado also matches the previous line, so
        ' GravarMD5 runs twice for TBL_ORDEM_SERVICO in that case.
        If formulario.Text.Contains("Ordem de Serviço - Simplificado") Then GravarMD5(dadosIncluidos, "TBL_ORDEM_SERVICO", "")
        ' These checks are separate Ifs, not ElseIf, so each matching caption text triggers its
        ' own call.
        If formulario.Text.Contains("Emissão de Orçamentos - Simplificado") Then GravarMD5(dadosIncluidos, "TBL_ORCAMENTOS", "")
        If formulario.Text.Contains("Orçamento de Venda - Dav - Documento Auxiliar de Venda") Then GravarMD5(dadosIncluidos, "TBL_ORCAMENTOS", "")

    End Sub
End Module
