' Applies a fixed sequence of SQL scripts, embedded as resources in the running executable, to the
' database reached through CnBanco. Each step follows the same pattern: look up one resource by
' name, read its whole text, show a progress message on the main form's status label, let the UI
' repaint, then run the text. A missing resource skips only its own step, while an exception from
' any step ends the whole run, leaving later scripts unapplied and earlier ones in place. All
' steps share one reader variable and one text variable, which are overwritten step by step.
Imports System.Reflection
Imports System.IO

''' <summary>
''' Holds a single routine and no fields, so each call starts from scratch and depends only on the
''' embedded resources and on the shared CnBanco, frm_Principal and Trata_Erros members used below.
''' </summary>
Public Class Atualiza_Procedures

    ''' <summary>
    ''' Runs synchronously on the calling thread, which the status updates assume is the UI thread
    ''' of frm_Principal. The steps run strictly in source order, so a script that depends on an
    ''' object created by an earlier script must stay after it.
    ''' </summary>
    Sub Update_SQLProcedures()
        ' One Try covers every step, so there is no per-script recovery. If the third script
        ' fails, scripts four onward are not attempted, and the first two have already been
        ' executed by then.
        Try
            ' Sets the opening message before any resource is read, so the label changes even if
            ' no embedded script is found at all.
            frm_Principal.st_Status.Text = "Atualizando Sistema - Routines"
            ' DoEvents processes queued window messages so the new label text is painted before
            ' the long database calls block the thread. It also lets any other pending UI events
            ' run at this point.
            Application.DoEvents()
            Dim thisExe As System.Reflection.Assembly
            ' GetEntryAssembly returns the executable that started the process, not necessarily
            ' the assembly that contains this class. The scripts must therefore be embedded in
            ' that executable for the lookups to succeed.
            thisExe = System.Reflection.Assembly.GetEntryAssembly()
            ' The entry assembly's simple name is used as the prefix of every resource name.
            ' Renaming the output assembly changes this prefix, and every lookup below would then
            ' return Nothing and be skipped silently.
            Dim strTitulo As String = thisExe.GetName().Name
            Dim sr As StreamReader
            Dim scriptStream As System.IO.Stream
            ' Only one text buffer is used. Each step replaces it with the next script's full
            ' contents before executing, so no text carries over between steps.
            Dim consulta As String = ""

            ' Builds the full manifest name by plain concatenation. With an assembly named MyApp,
            ' this looks up "MyApp.1.2.31.1.sql". The match is exact and case-sensitive, so the
            ' embedded file's resource name must match exactly.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.31.1.sql")

            ' GetManifestResourceStream returns Nothing when no resource has that name. This check
            ' makes a missing script a silent no-op rather than an error, with no message shown.
            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                ' Reads the entire script into memory as one string. StreamReader detects a
                ' byte-order mark if present and otherwise decodes the bytes as UTF-8.
                consulta = sr.ReadToEnd()
                ' Closing the reader also closes the underlying resource stream. The reader is
                ' released before the database call, so the stream is not held open while the
                ' script runs.
                sr.Close()
                ' The label is updated only after the resource is found and read. A skipped step
                ' therefore leaves the previous step's message on screen.
                frm_Principal.st_Status.Text = "Atualizando Sistema - Table bancopositivo - Routine Sp_UpdateTableBase"
                Application.DoEvents()
                ' The whole file is passed as one command text. Whatever the script contains,
                ' including several statements, is handed to CnBanco in a single call, and any
                ' error it raises jumps straight to the Catch.
                CnBanco.Execute(consulta)
            End If

            ' The second step repeats the pattern with the next name in the sequence. The suffixes
            ' run .1.2.31.1 through .1.2.31.9 here, then continue in the .1.2.32.x group.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.31.2.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_get_codigo_externo"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.31.3.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine SpUpdateCadArt"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            ' The name is the only thing tying a resource to its place in this chain. Inserting a
            ' new script means adding a new block at the correct position with its own exact
            ' resource name.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.31.4.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine SpUpdateCorreta"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.31.5.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_CadRodovia"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.31.6.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_up_Alca"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.31.7.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_InsertTmpDebtos"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.31.8.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_up_infracao"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.31.9.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_up_nota_fiscal_serie"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            ' The suffix moves from the .1.2.31 group to the .1.2.32 group, starting again at .0.
            ' Names are spelled out literally, so nothing is generated from a counter.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.32.0.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_upd_ace1030"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.32.1.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_insert_Local"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.32.2.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_UpdateTableLocal"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            ' Later steps in the .1.2.32 group may target the same routines as earlier ones.
            ' Because execution is sequential, the script that runs last determines the final
            ' state of any object it touches.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.32.3.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_Up_Local"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.32.4.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_Up_parametro_nota_fiscal_serie"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.32.5.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_sel_parametro_nota_fiscal_serie"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.32.6.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_Insert_Move_Porto_Outro"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.32.7.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_salva_parametro_registra_placa"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.32.8.sql")

            ' This step's status text is the same as the previous step's. Only the resource name,
            ' ".1.2.32.8.sql", distinguishes which script is running.
            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_salva_parametro_registra_placa"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            ' The chain continues in the .1.2.33 group from .0 to .7. The same single Try still
            ' covers every step, so one failure here stops all remaining groups.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.33.0.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_Update_DUtoCooperado"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.33.1.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_Dados_DUFinalizada"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            ' This status text differs from an earlier one only in letter case. The resource name
            ' decides which script runs; the label text has no effect on execution.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.33.2.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_up_Local"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.33.3.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_MovimentaMercadoria"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.33.4.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_excluirMovArm"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.33.5.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_salva_parametro_SMS"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.33.6.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_up_parametro_sms"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.33.7.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_UpdateTableParametros_SMS"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            ' The .1.2.34 group has ten steps, .0 through .9. It is the largest group, and each
            ' step is again independent except for the execution order.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.0.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_Up_processada_s_mensagem"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.1.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_up_parametro_fil_pallet"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.2.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_delArmMov"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.3.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_getPallet"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.4.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_savePallet_movArm"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.5.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_getCat181FromPallet"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.6.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_getCatArmFromPallet"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.7.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_getPalletInMovArm"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            ' A later step in the same group. By the time it runs, every earlier step in the group
            ' has either executed or been skipped for lack of a resource.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.8.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_savePallet"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.34.9.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_sel_parametro_armazenagem_corp_refrig"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            ' The final group, .1.2.35, has two steps. After these, the method returns normally if
            ' no exception was raised in any step.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.35.0.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_canc_a090_processada"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

            ' The last script in the sequence. Its label stays on screen after the method ends,
            ' since no closing message is written on success.
            scriptStream = thisExe.GetManifestResourceStream(strTitulo & ".1.2.35.1.sql")

            If Not scriptStream Is Nothing Then
                sr = New StreamReader(scriptStream)
                consulta = sr.ReadToEnd()
                sr.Close()
                frm_Principal.st_Status.Text = "Atualizando Sistema - Routine Sp_up_fim_expurgo_p2_pl_ped"
                Application.DoEvents()
                CnBanco.Execute(consulta)
            End If

        Catch ex As Exception
            ' Any exception from resource access, reading or CnBanco ends up here. Trata_Erros
            ' receives the exception message plus the class name and this method's name, taken
            ' through reflection at run time. No rollback happens, and no information about which
            ' step failed is added beyond the message itself.
            Trata_Erros(ex.Message & vbNewLine & "Class: Atualiza_Procedures." & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub

End Class
