Imports System
Imports System.Threading
Imports System.IO
Imports System.Security.Principal
Imports Microsoft.Win32

''' <summary>
''' Runs a queue of finite-element jobs from a grid of input files and shows their output as they
''' run. Each grid row holds a job name, its folder, its status, a Python script path and a batch
''' flag. runbutt_Click or TimerBat_Tick hands a row index to analizza. analizza writes a per-job
''' environment file, extends process environment variables from a per-host path file, and starts
''' the solver through lancia in the job folder. Timers keep things current: check_auto sets status
''' from lock files, aggiorna re-reads the chosen output file, and TimerAn_tick shows the redirected
''' solver console. Row lists are saved to and loaded from .abr files by Button7_Click and apriABR,
''' which share one line layout.
''' </summary>
Public Class main
    Public tabinp As New DataTable
    Public script As String = ""
    Public vars As Boolean = False
    ''' <summary>
    ''' Used both as the window title and as the caption of confirmation boxes; Button3_Click and
    ''' the routcomp branch of analizza put it back after apriABR has added the loaded file name.
    ''' </summary>
    Dim titolo As String = "ABAQUS Runner GUI v2.1 - J. Smith 2010-2018"
    'Applicazione per lanciare analisi abaqus multiple e gestione degli input. Gui.

    Dim multir As New Dictionary(Of String, String)
    ''' <summary>
    ''' True while a batch started by runbutt_Click is in progress; TimerBat_Tick does nothing
    ''' unless it is set.
    ''' </summary>
    Dim bat As Boolean = False
    ''' <summary>
    ''' Index of the next "error" match that search_errors_Click will jump to; it wraps back to 0
    ''' after the last match.
    ''' </summary>
    Dim cont As Integer = 0

    ''' <summary>
    ''' The stream and reader are kept in fields so aggiorna can dispose the previous pair before it
    ''' opens the output file again.
    ''' </summary>
    Dim fs As FileStream
    Dim fss1 As StreamReader

    ''' <summary>
    ''' True when the chosen user routine is a .f90 source, which analizza copies to a ".for" twin
    ''' and builds with a free-form compile line.
    ''' </summary>
    Dim f90flag As Boolean = False
    ''' <summary>
    ''' Set after the first launch that reads the per-host path file, so later launches check the
    ''' listed folders but do not prepend them to the environment variables a second time.
    ''' </summary>
    Dim envSet As Boolean = False

    Dim lista As New List(Of String)
    Dim listdir As New List(Of String)

    ''' <summary>
    ''' Routine folders sorted by name tag: "-651" names go to list651, "-64" names to list64 and
    ''' all others to list32; the solver radio buttons reload routs from one of these lists.
    ''' </summary>
    Dim list651 As New List(Of String)
    Dim list64 As New List(Of String)
    Dim list32 As New List(Of String)

    ''' <summary>
    ''' Start offset into stamon.Text for the next search made by seek_Click.
    ''' </summary>
    Dim caret As Integer = 0

    ''' <summary>
    ''' Full path of the output file that aggiorna last tried to display.
    ''' </summary>
    Public curpath As String
    ''' <summary>
    ''' Gate for aggiorna: while False, neither timer ticks nor a change in the file selector reload
    ''' the output view.
    ''' </summary>
    Dim vai As Boolean = False

    Dim stoplett As Boolean = False

    Dim chiusura As Boolean = False

    ''' <summary>
    ''' Lets aggiorna switch the file selector once per run, when the output first shows the
    ''' solver's "Run standard.exe" line; runbutt_Click sets it again before each launch.
    ''' </summary>
    Dim passaSTA As Boolean = True


    ''' <summary>
    ''' Timer1 handler; the row check avoids reading selected cells of an empty grid.
    ''' </summary>
    Sub aggiornaauto(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If analisi.Rows.Count >= 1 Then
            aggiorna()
        End If
    End Sub


    ''' <summary>
    ''' Reloads the whole selected output file into stamon and scrolls to its end. The path is
    ''' &lt;folder&gt;\&lt;job&gt;.&lt;ext&gt;, with folder and job taken from the first two
    ''' selected cells and ext from the file selector, e.g. "C:\jobs", "beam" and "msg" give
    ''' C:\jobs\beam.msg.
    ''' </summary>
    Sub aggiorna()

        If vai Then

            ' Depends on the selection order in SelectedCells: item 1 must be the folder cell and
            ' item 0 the job name cell.
            curpath = analisi.SelectedCells.Item(1).Value & "\" & analisi.SelectedCells.Item(0).Value & "." & filesel.SelectedItem.ToString()
            If File.Exists(curpath) Then
                ' The timer is halted while the file is read because Application.DoEvents below
                ' pumps pending messages, and a tick handled there would call aggiorna again from
                ' inside this call.
                Timer1.Stop()
                Timer1.Enabled = False

                ' On the first call both fields are still Nothing; the resulting exception is
                ' caught and ignored.
                Try
                    fss1.Dispose()
                    fs.Dispose()
                Catch ex As Exception
                End Try

                ' FileShare.ReadWrite allows the file to be opened while the solver still has it
                ' open for writing.
                fs = New FileStream(curpath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                fss1 = New StreamReader(fs, True)

                Application.DoEvents()
                stamon.Text = fss1.ReadToEnd
                fss1.Close()

                stamon.SelectionStart = stamon.TextLength
                stamon.ScrollToCaret()
                fs.Close()
                Timer1.Enabled = True
                Timer1.Start()

                ' Once the text holds a line starting "Run standard.exe", the view moves to the
                ' second file type; this happens once, because the flag is cleared here and only
                ' runbutt_Click sets it again.
                If passaSTA Then
                    If stamon.Text.Contains(vbNewLine & "Run standard.exe") = True Then
                        filesel.SelectedIndex = 1
                        passaSTA = False
                    End If
                End If


            Else
                stamon.Text = "File not found"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Manual refresh: forces the vai gate open for one aggiorna call when auto-refresh is off,
    ''' then closes it again so the timer stays inert.
    ''' </summary>
    Private Sub refreshbutt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refreshbutt.Click

        Dim temp As Boolean = False

        If vai = False Then
            vai = True
            temp = True
        End If

        aggiorna()

        If temp = True Then
            temp = False
            vai = False
        End If

    End Sub

    ''' <summary>
    ''' Keeps vai equal to "auto-refresh on"; runbutt_Click unchecks this box so a launched job is
    ''' followed at once.
    ''' </summary>
    Private Sub stopautoref_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stopautoref.CheckedChanged
        With stopautoref
            If .Checked Then
                vai = False
            Else
                vai = True
            End If
        End With
    End Sub

    Private Sub filesel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles filesel.SelectedIndexChanged

        aggiorna()

    End Sub

    Private Sub chiudi()
        chiusura = True
    End Sub

    ''' <summary>
    ''' Keeps the form above other windows while the box is checked.
    ''' </summary>
    Private Sub aot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aot.CheckedChanged
        If aot.Checked Then
            Me.TopMost = True
        ElseIf aot.Checked = False Then
            Me.TopMost = False
        End If
    End Sub

    ''' <summary>
    ''' Starts either the selected job or, if any row has its Batch box ticked, the first ticked
    ''' row. In batch mode only that first row starts here; TimerBat_Tick starts each later row once
    ''' the grid shows no running job, and it turns runbutt back on when none are left.
    ''' </summary>
    Private Sub runbutt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles runbutt.Click


        If analisi.Rows.Count = 0 Then Exit Sub

        If analisi.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Re-arms the single file-selector switch in aggiorna for this run.
        passaSTA = True

        If Not overw.Checked Then
            If MessageBox.Show("Launch the analysis and overwrite any previous result?", titolo, MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        End If


        ' Shows the first output type and turns auto-refresh on (the CheckedChanged handler sets
        ' vai) before the job starts.
        filesel.SelectedIndex = 0
        stopautoref.Checked = False

        aggiorna() 'prima di lanciare l'aggiornamento

        ' Makes sure the per-host path file exists, so that the reader analizza opens on it when
        ' compiling a user routine has a file to read; a new file holds a single empty line, which
        ' analizza skips.
        If Not IO.File.Exists(My.Application.Info.DirectoryPath & "\path-" & My.Computer.Name & ".txt") Then
            Dim swpath As IO.StreamWriter = New IO.StreamWriter(My.Application.Info.DirectoryPath & "\path-" & My.Computer.Name & ".txt", False)
            swpath.WriteLine("")
            swpath.Close()
        End If

        Dim it As Integer = 0
        ' This local hides the field of the same name; it only records whether any row is ticked,
        ' and the field is set separately below.
        Dim bat As Boolean = False

        For it = 0 To analisi.Rows.Count - 1
            If analisi.Rows(it).Cells("Batch").Value Then
                bat = True
            End If
        Next

        vai = True

        If Not bat Then
            If analisi.SelectedRows.Count >= 1 Then
                analizza(analisi.SelectedRows(0).Index)
            End If
        Else
            ' Only the first ticked row is started; Exit Sub leaves the rest for TimerBat_Tick,
            ' and analizza clears the row's batch flag so the timer does not start it again.
            For it = 0 To analisi.Rows.Count - 1
                If analisi.Rows(it).Cells("Batch").Value Then
                    analizza(it)

                    Me.bat = True
                    TimerBat.Enabled = True
                    TimerBat.Start()

                    runbutt.Enabled = False

                    analisi.CurrentCell = analisi.Rows(it).Cells(0)
                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Prepares and launches the job in grid row indice. It first settles the job folder's
    ''' abaqus_v6.env: debug or .f90 compile settings when a user routine is compiled, a
    ''' usub_lib_dir line pointing at a prebuilt routine otherwise, or it leaves the file alone when
    ''' no routine is used. It then sets the working directory to the job folder and starts the
    ''' solver with job, optional oldjob, user routine and CPU arguments. The row is marked Running
    ''' at the end unless the solver could not be started.
    ''' </summary>
    Private Sub analizza(ByVal indice As Integer)
        Dim job As String
        Dim dir As String
        Dim stato As String

        job = analisi.Rows(indice).Cells(0).Value
        dir = analisi.Rows(indice).Cells(1).Value
        stato = analisi.Rows(indice).Cells(2).Value
        ' Clears the Batch box so this row is started only once in a batch, even if check_auto
        ' later shows it Idle again.
        analisi.Rows(indice).Cells(4).Value = False 'avviata una volta sola nel batch

        ' First branch: a user routine is named and must be compiled with the job. The old
        ' environment file is deleted so the compile settings below, or none, decide the build.
        If user.Text <> "" And usecomp.Checked Then

            If File.Exists(dir & "\abaqus_v6.env") Then
                File.Delete(dir & "\abaqus_v6.env")
            End If

            ' Free-form .f90 source is copied to "<name>.f90.for"; if the copy fails the routine
            ' is looked for by name in the job folder, and failing that the user is asked to pick
            ' it with selrout_Click, then the copy is tried again.
            If f90flag Then
                Try
                    File.Copy(openuser.FileName, openuser.FileName & ".for", True)
                Catch ex As Exception
                    If File.Exists(dir & "\" & user.Text) Then
                        openuser.FileName = dir & "\" & user.Text
                    Else
                        selrout_Click(Me, EventArgs.Empty)
                    End If
                    File.Copy(openuser.FileName, openuser.FileName & ".for", True)
                End Try

                Dim swenv As StreamWriter = New StreamWriter(dir & "\abaqus_v6.env", False)
                ' With debugging on, the compile line adds debug and _DEBUG switches and both link
                ' lines add /DEBUG; the machine type is AMD64 when the a612 option is checked and
                ' X86 otherwise.
                If dbg.Checked Then
                    Dim bit As String = "X86"
                    If a612.Checked Then bit = "AMD64"

                    swenv.WriteLine("compile_fortran=['ifort', '/c', '/fpp', '/D_DEBUG', '/Gm', '/recursive', '-free', '/nologo', '/heap-arrays:1', '/include:%I', '/debug']")
                    swenv.WriteLine("link_sl='cmd /c ""LINK /DEBUG /nologo /INCREMENTAL:NO /subsystem:console /machine:" & bit & " /NODEFAULTLIB:LIBC.LIB /NODEFAULTLIB:LIBCMT.LIB /DEFAULTLIB:OLDNAMES.LIB" _
                                    & " /DEFAULTLIB:LIBIFCOREMD.LIB /DEFAULTLIB:LIBIFPORTMD.LIB" _
                                    & " /DEFAULTLIB:LIBMMD.LIB" _
                                    & " /DEFAULTLIB:MSVCRT.LIB /DEFAULTLIB:kernel32.lib /DEFAULTLIB:user32.lib" _
                                    & " /DEFAULTLIB:advapi32.lib /FIXED:NO /dll /def:%E /out:%U %F %A %B && mt /manifest %U.manifest /outputresource:%U;2 && del %U.manifest""'")
                    swenv.WriteLine("link_exe='cmd /c ""LINK /DEBUG /nologo /INCREMENTAL:NO /subsystem:console /machine:" & bit & "  /NODEFAULTLIB:LIBC.LIB" _
                                    & " /NODEFAULTLIB:LIBCMT.LIB" _
                                    & " /DEFAULTLIB:OLDNAMES.LIB" _
                                    & " /DEFAULTLIB:LIBIFCOREMD.LIB" _
                                    & " /DEFAULTLIB:LIBIFPORTMD.LIB" _
                                    & " /DEFAULTLIB:LIBMMD.LIB" _
                                    & " /DEFAULTLIB:SVML_DISPMT.LIB" _
                                    & " /DEFAULTLIB:MSVCRT.LIB" _
                                    & " /DEFAULTLIB:kernel32.lib" _
                                    & " /DEFAULTLIB:user32.lib" _
                                    & " /DEFAULTLIB:advapi32.lib" _
                                    & " /FIXED:NO /LARGEADDRESSAWARE /STACK:20000000" _
                                    & " /out:%J %F %M %L %B %O && mt /manifest %J.manifest /outputresource:%J;1 && del %J.manifest""'")
                Else
                    ' Without debugging only the compile line is replaced, adding free-form source
                    ' and preprocessing switches; the linker keeps its own settings.
                    swenv.WriteLine("compile_fortran=['ifort', '/c', '/Gm', '/fpp', '/recursive','-free', '/nologo', '/heap-arrays:1', '/include:%I']")
                End If

                swenv.Close()
            End If

            ' Debug build for fixed-form source: the compile line turns on save and zero-init
            ' options, and under the a612 option it is swapped for a 64-bit line with the cref
            ' interface, Windows x64 define and no optimisation. comflags is set but never read.
            If dbg.Checked And Not f90flag Then
                Dim bit2 As String = "X86"
                If a612.Checked Then bit2 = "AMD64"

                Dim compline As String
                Dim comflags As String = ""

                compline = "compile_fortran=['ifort', '/c', '/fpp', '-D_DEBUG', '/Gm', '/Qsave', '/Qzero', '/recursive', '/nologo', '/heap-arrays:1', '/include:%I', '/debug']"

                If a612.Checked Then
                    compline = "compile_fortran=['ifort', '/c', '/MT','/DABQ_WIN86_64','/iface:cref', '/recursive', '/Qauto-scalar', '/QxW', '/nologo','/heap-arrays:1', '/Od', '/include:%I']"
                    comflags = ""
                End If

                Dim swenv As StreamWriter = New StreamWriter(dir & "\abaqus_v6.env", False)


                swenv.WriteLine(compline)
                swenv.WriteLine("link_sl='cmd /c ""LINK /DEBUG /nologo /INCREMENTAL:NO /subsystem:console /machine:" & bit2 & " /NODEFAULTLIB:LIBC.LIB /NODEFAULTLIB:LIBCMT.LIB" _
                                & " /DEFAULTLIB:OLDNAMES.LIB" _
                                & " /DEFAULTLIB:LIBIFCOREMD.LIB" _
                                & " /DEFAULTLIB:LIBIFPORTMD.LIB" _
                                & " /DEFAULTLIB:LIBMMD.LIB" _
                                & " /DEFAULTLIB:MSVCRT.LIB /DEFAULTLIB:kernel32.lib" _
                                & " /DEFAULTLIB:user32.lib /DEFAULTLIB:advapi32.lib" _
                                & " /FIXED:NO /dll /def:%E /out:%U %F %A %B && mt /manifest %U.manifest /outputresource:%U;2 && del %U.manifest""'")

                swenv.WriteLine("link_exe='cmd /c ""LINK /DEBUG /nologo /INCREMENTAL:NO /subsystem:console /machine:" & bit2 & "  /NODEFAULTLIB:LIBC.LIB /NODEFAULTLIB:LIBCMT.LIB" _
                                & " /DEFAULTLIB:OLDNAMES.LIB" _
                                & " /DEFAULTLIB:LIBIFCOREMD.LIB" _
                                & " /DEFAULTLIB:LIBIFPORTMD.LIB" _
                                & " /DEFAULTLIB:LIBMMD.LIB" _
                                & " /DEFAULTLIB:SVML_DISPMT.LIB" _
                                & " /DEFAULTLIB:MSVCRT.LIB" _
                                & " /DEFAULTLIB:kernel32.lib" _
                                & " /DEFAULTLIB:user32.lib" _
                                & " /DEFAULTLIB:advapi32.lib" _
                                & " /FIXED:NO /LARGEADDRESSAWARE /STACK:20000000" _
                                & " /out:%J %F %M %L %B %O && mt /manifest %J.manifest /outputresource:%J;1 && del %J.manifest""'")

                swenv.Close()

            End If


            ' Reads the per-host path file, whose name ends in the machine name. Each line that is
            ' not empty and does not start with "#" must hold a variable name, a tab, then a ";"
            ' list of folders; for example "PATH<tab>C:\a;C:\b;" checks that C:\a and C:\b exist
            ' and, on the first launch only, sets PATH to "C:\a;C:\b;" followed by the old value.
            Dim readervariabili As New StreamReader(My.Application.Info.DirectoryPath & "\path-" & My.Computer.Name & ".txt")
            Dim riga As String
            Dim varsub As String()
            Dim valsub() As String
            Dim i As Integer

            While readervariabili.Peek <> -1
                riga = readervariabili.ReadLine
                If riga.Length = 0 Then
                Else
                    If Not riga.Substring(0, 1) = "#" Then
                        ' RemoveEmptyEntries means several tabs between name and value still leave
                        ' the value at index 1.
                        varsub = riga.Split(vbTab.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                        valsub = varsub(1).Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                        For i = 0 To valsub.Length - 1
                            ' A missing folder only shows a message; it is still added to the
                            ' variable.
                            If Not Directory.Exists(valsub(i)) Then
                                MsgBox("Error: one or more paths specified do not exist!" & vbNewLine & valsub(i) & vbNewLine & "Modify manually path-hostname.txt file!")
                            End If
                        Next

                        If Not envSet Then
                            ' The trailing ";" is trimmed before one ";" is added back, so a value
                            ' written with or without a closing ";" gives the same result.
                            Environment.SetEnvironmentVariable(varsub(0), varsub(1).TrimEnd(";"c) & ";" & Environment.GetEnvironmentVariable(varsub(0)))
                        End If
                    End If
                End If
            End While
            envSet = True
            readervariabili.Close()

            ' vars is only set here; nothing in this class reads it.
            vars = True

        ElseIf user.Text <> "" And Not usecomp.Checked Then

            If File.Exists(dir & "\abaqus_v6.env") Then
                File.Delete(dir & "\abaqus_v6.env")
            End If

            If File.Exists(IO.Path.GetDirectoryName(openuser.FileName) & "\standardU.dll") Then
                routcomp(dir, IO.Path.GetDirectoryName(openuser.FileName))
            Else
                MsgBox("standardU.dll missing, cannot launch!")
            End If

        ElseIf routs.Text <> "" Then
            routcomp(dir, IO.Path.GetDirectoryName(multir.Item(routs.Text)))
            Me.Text = titolo

        End If

        ' lancia sets no working directory, so the solver starts in the current directory, which
        ' must be the job folder for the relative job name to resolve.
        System.IO.Directory.SetCurrentDirectory(dir)

        If stato <> "Running" Then
            Dim jobcomm As String = ""
            If usecomp.Checked Then
                ' The routine source is copied into the job folder unless it already lives there,
                ' and the solver gets "user=<name>" so it builds it.
                If openuser.FileName <> "" AndAlso Not IO.Path.GetDirectoryName(openuser.FileName) = dir Then
                    File.Copy(openuser.FileName, dir & "\" & IO.Path.GetFileName(openuser.FileName), True)
                End If
                jobcomm = " user=" & user.Text
            End If

            ' For a job "beam" on 4 CPUs with no routine the arguments become ask_delete=OFF
            ' job="beam" cpus=4, and lancia adds a redirect to beam.rtemp.
            Dim comm As String = " ask_delete=OFF job="
            Dim solver As New Process

            With solver.StartInfo
                .CreateNoWindow = True
                .WindowStyle = ProcessWindowStyle.Hidden
                .FileName = Me.solver.Text

                Try
                    ' A bare start of the solver command with no arguments; if it throws, the
                    ' message is shown and the sub exits before launching, so the row status is
                    ' left unchanged.
                    solver.Start()
                Catch ex As Exception
                    MsgBox("Abaqus is not accessible system-wide, please be sure you can run abqXXX from command-line.")
                    Exit Sub
                End Try

                ' With old-job mode on and a name given, oldjob=<name> is passed so the new job
                ' continues from that earlier one.
                If ojob.Checked And Not oldjob.Text = "" Then
                    lancia(Me.solver.Text, comm & """" & job & """ oldjob=""" & oldjob.Text & """" & jobcomm & " cpus=" & Convert.ToInt32(Me.ncpu.Value), job)
                Else
                    lancia(Me.solver.Text, comm & """" & job & """" & jobcomm & " cpus=" & Convert.ToInt32(Me.ncpu.Value), job)
                End If
            End With
        Else
            MsgBox(job & " is already running!")
        End If
        ' Set in every path that reaches here, including the "already running" one; check_auto
        ' later corrects it from the lock file.
        analisi.Rows(indice).Cells(2).Value = "Running"

    End Sub

    ''' <summary>
    ''' Adds each chosen input file as a new Idle row unless the same name and folder are already
    ''' listed, and deletes any old .rtemp output next to it so TimerAn_tick does not show a
    ''' previous run.
    ''' </summary>
    Private Sub inpbutt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpbutt.Click
        If openinp.ShowDialog() = DialogResult.OK Then
            Dim nomefile As String

            For Each nomefile In openinp.FileNames

                Dim filen As String = System.IO.Path.GetFileNameWithoutExtension(nomefile)
                Dim filepath As String = System.IO.Path.GetDirectoryName(nomefile)

                If nondoppio(filen, filepath) = True Then
                    analisi.Rows.Add(filen, filepath, "Idle", "", System.Windows.Forms.CheckState.Unchecked)  'Imposta il nome del file di abaqus
                    cancellartemp(nomefile)

                Else
                    MsgBox("File already loaded", MsgBoxStyle.Exclamation)
                End If
            Next

            ' Selects the first row and lists its included files; this assumes the grid is not
            ' empty after the dialog.
            analisi.Rows(0).Selected = True
            analisi_inclusi(Me, EventArgs.Empty)

        End If

    End Sub

    ''' <summary>
    ''' Sets the thread principal policy to Windows principals so Thread.CurrentPrincipal returns
    ''' the logged-on Windows user, then checks membership of the Administrators role.
    ''' </summary>
    Function IsAdmin() As Boolean

        Dim isElevated As Boolean = False
        AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal)
        Dim principal As WindowsPrincipal = Thread.CurrentPrincipal
        If principal.IsInRole(WindowsBuiltInRole.Administrator) Then
            isElevated = True
        End If

        Return isElevated

    End Function

    ''' <summary>
    ''' Registers the extension under HKEY_CLASSES_ROOT so opening such a file starts this program
    ''' with the file path as its first argument, which main_Load passes to apriABR. Without
    ''' administrator rights nothing is written.
    ''' </summary>
    Sub fileAssoc(ByVal ext As String)
        Dim sk As RegistryKey
        If IsAdmin() Then
            sk = My.Computer.Registry.ClassesRoot.CreateSubKey("." & ext)
            sk.SetValue("", ext, RegistryValueKind.String)
            sk.Close()
            sk = My.Computer.Registry.ClassesRoot.CreateSubKey(ext & "\shell\open\command")
            sk.SetValue("", Application.ExecutablePath & " ""%l"" ", RegistryValueKind.String)
            sk.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sets up the form: fixes the number format, registers the .abr association, finds the
    ''' packaged routine folders, and opens an .abr file passed on the command line.
    ''' </summary>
    Private Sub main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' "." as decimal separator and no group separator, so numbers written to and parsed from
        ' .abr files and arguments, such as the CPU count, use one format on any machine.
        Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")
        ci.NumberFormat.NumberDecimalSeparator = "."
        ci.NumberFormat.NumberGroupSeparator = ""
        Threading.Thread.CurrentThread.CurrentCulture = ci
        Threading.Thread.CurrentThread.CurrentUICulture = ci

        Dim flagdll As Boolean = True
        Dim flagobj As Boolean = True
        Dim temp As Boolean = True

        Me.Text = titolo

        fileAssoc("abr")

        filesel.SelectedIndex = 0

        Dim intdir As Integer
        Dim dirs As String()
        Dim arg As String()


        ' Every subfolder of the program folder whose name starts with "s" counts as a packaged
        ' routine.
        dirs = Directory.GetDirectories(My.Application.Info.DirectoryPath)
        For intdir = 0 To dirs.Length - 1
            arg = dirs(intdir).Split("\/".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            Dim ult As String = arg(arg.Length - 1)
            If ult.Substring(0, 1) = "s" Then
                listdir.Add(ult)
            End If
        Next

        If listdir.Count = 0 Then
            MsgBox("Any routine included in this program.", MsgBoxStyle.Information)
        Else
            Dim i As Integer
            ' Each routine is also sorted by tag; "-64" is tested before "-651", so a name holding
            ' both goes to list64.
            For i = 0 To listdir.Count - 1
                routs.Items.Add(listdir.Item(i))
                If listdir(i).Contains("-64") Then
                    list64.Add(listdir(i))
                ElseIf listdir(i).Contains("-651") Then
                    list651.Add(listdir(i))
                Else
                    list32.Add(listdir(i))
                End If
            Next

            ' Assumes routs was empty before this loop, so routs.Items.Item(f) below is the same
            ' name as listdir(f).
            routs.SelectedIndex = 0

            Dim f As Integer
            Dim listafiles As IO.FileInfo() = Nothing

            ' For each routine folder the first .obj file found becomes its entry in multir.
            ' flagobj and flagdll stay True only if every folder holds at least one .obj and a
            ' standardU.dll.
            For f = 0 To listdir.Count - 1
                Dim dir As New IO.DirectoryInfo(My.Application.Info.DirectoryPath & "\" & listdir.Item(f).ToString)
                listafiles = dir.GetFiles("*.obj")
                temp = listafiles.Length > 0
                flagobj = flagobj And temp

                If temp Then multir.Add(routs.Items.Item(f), listafiles(0).FullName)

                listafiles = dir.GetFiles("standardU.dll")

                temp = listafiles.Length > 0
                flagdll = flagdll And temp
            Next

            ' When a folder has no .obj, the sub exits here and a command-line .abr file is not
            ' opened.
            If Not flagobj Then
                MsgBox("Any routine included in this program.", MsgBoxStyle.Information)
                Exit Sub
            Else
                If Not flagdll Then
                    MsgBox("The routine included is corrupted, DLL missing.", MsgBoxStyle.Exclamation)
                End If
            End If
        End If


        If My.Application.CommandLineArgs.Count > 0 Then
            apriABR(My.Application.CommandLineArgs(0))
        End If

    End Sub

    Private Sub closebutt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closebutt.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts file with arg. When inp is given the window is hidden and the text &gt;
    ''' "&lt;inp&gt;.rtemp" is appended to the arguments; &lt;inp&gt;.rtemp is the file TimerAn_tick
    ''' reads and cancellartemp deletes. The process inherits the current directory, which callers
    ''' set first.
    ''' </summary>
    Sub lancia(ByVal file As String, ByVal arg As String, Optional ByVal inp As String = "")  'Lancia abaqus nella directory del file selezionato
        Dim solver As New Process

        solver.StartInfo.FileName = file

        If inp <> "" Then
            solver.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            solver.StartInfo.Arguments = arg & " > """ & inp & ".rtemp"""
        Else
            solver.StartInfo.Arguments = arg
        End If

        solver.Start()

    End Sub

    ''' <summary>
    ''' Runs on every tick of checkt: a row is Running while &lt;folder&gt;\&lt;job&gt;.lck exists
    ''' and Idle otherwise, overwriting any status set by analizza or apriABR.
    ''' </summary>
    Sub check_auto(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkt.Tick 'Controlla lo stato del lck e aggiorna lo status in consegunza
        Dim i As Integer
        For i = 0 To analisi.Rows.Count - 1
            If Not File.Exists(analisi.Rows(i).Cells(1).Value & "\" & analisi.Rows(i).Cells(0).Value & ".lck") Then
                analisi.Rows(i).Cells(2).Value = "Idle"
            Else
                analisi.Rows(i).Cells(2).Value = "Running"
            End If
        Next
    End Sub


    ''' <summary>
    ''' Accepts any file drag; the drop handler filters by extension.
    ''' </summary>
    Private Sub analisi_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles analisi.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Dropped .inp files are added as rows, with the same duplicate check and .rtemp cleanup as
    ''' inpbutt_Click; dropped .abr files are loaded with apriABR; any other file is ignored.
    ''' Afterwards the last row is selected and scrolled into view and its includes are listed.
    ''' </summary>
    Private Sub analisi_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles analisi.DragDrop

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim nomefile As String
            Dim filetoadd() As String

            filetoadd = e.Data.GetData(DataFormats.FileDrop)

            For Each nomefile In filetoadd

                Dim filen As String = System.IO.Path.GetFileNameWithoutExtension(nomefile)
                Dim filepath As String = System.IO.Path.GetDirectoryName(nomefile)
                Dim filetype As String = System.IO.Path.GetExtension(nomefile)

                If filetype.ToLower = ".inp" Then

                    If nondoppio(filen, filepath) = True Then
                        analisi.Rows.Add(filen, filepath, "Idle", "", System.Windows.Forms.CheckState.Unchecked)  'Imposta il nome del file di abaqus
                        cancellartemp(nomefile)

                    Else
                        MsgBox("File already loaded", MsgBoxStyle.Exclamation)
                    End If

                ElseIf filetype.ToLower = ".abr" Then
                    apriABR(nomefile)
                End If

            Next
            analisi.ClearSelection()
            analisi.ClearSelection()
            analisi.CurrentCell = Nothing

            analisi.FirstDisplayedScrollingRowIndex = analisi.RowCount - 1

            analisi.Rows(analisi.RowCount - 1).Selected = True

            analisi_inclusi(Me, EventArgs.Empty)
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick a routine source, starting in the selected job's folder. For .f90 files a
    ''' ".for" copy is made and user.Text keeps the full name with extension, e.g. "umat.f90"; for
    ''' others user.Text is the name without extension, e.g. "umat". analizza passes this text as
    ''' user=.
    ''' </summary>
    Private Sub selrout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selrout.Click
        Dim filep As String
        Dim filen As String

        If analisi.SelectedRows.Count >= 1 Then
            filen = analisi.SelectedRows.Item(0).Cells(0).Value
            filep = analisi.SelectedRows.Item(0).Cells(1).Value
            openuser.InitialDirectory = filep
        End If

        openuser.ShowDialog()

        ' With a cancelled dialog FileName keeps its previous value, so an earlier choice stays in
        ' effect.
        If openuser.FileName <> "" Then
            user.Text = IO.Path.GetFileNameWithoutExtension(openuser.FileName)
            If IO.Path.GetExtension(openuser.FileName) = ".f90" Then
                File.Copy(openuser.FileName, openuser.FileName & ".for", True)
                user.Text = IO.Path.GetFileName(openuser.FileName)

                f90flag = True
            Else
                f90flag = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected job's redirected console (&lt;job&gt;.rtemp), opened with ReadWrite
    ''' sharing so it can be read while still being written. Each line gets the job name in front,
    ''' and the first array slot holds the just-cleared text, so e.g. job "beam" with lines "a","b"
    ''' gives "", "beam: a", "beam: b".
    ''' </summary>
    Sub TimerAn_tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAn.Tick
        Dim filen As String
        Dim filep As String
        Dim stato As String
        If analisi.SelectedRows.Count >= 1 Then

            filen = analisi.SelectedRows.Item(0).Cells(0).Value
            filep = analisi.SelectedRows.Item(0).Cells(1).Value
            stato = analisi.SelectedRows.Item(0).Cells(2).Value

            If System.IO.File.Exists(filep & "\" & filen & ".rtemp") Then
                Dim fstream As FileStream
                Dim readerstream As StreamReader
                fstream = New FileStream(filep & "\" & filen & ".rtemp", FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                readerstream = New System.IO.StreamReader(fstream)

                anmon.Text = ""
                Dim i As Integer = 1
                Dim arrayr As String()
                ReDim arrayr(-1)
                ReDim Preserve arrayr(0)
                arrayr(0) = anmon.Text
                While readerstream.Peek <> -1
                    ReDim Preserve arrayr(i)
                    arrayr(i) = filen & ": " & readerstream.ReadLine
                    i = i + 1
                End While

                readerstream.Close()
                fstream.Close()

                anmon.Lines = arrayr
            End If

        End If
    End Sub

    ''' <summary>
    ''' Stops the selected job. In debug mode every process with that image name is killed by force;
    ''' otherwise, if the row is Running, the solver's terminate command is run in the job folder
    ''' for the job, or for the old job name when old-job mode is on.
    ''' </summary>
    Private Sub termbutt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles termbutt.Click
        Dim filen As String
        Dim filep As String
        Dim stato As String
        If analisi.SelectedRows.Count >= 1 Then

            filen = analisi.SelectedRows.Item(0).Cells(0).Value
            filep = analisi.SelectedRows.Item(0).Cells(1).Value
            stato = analisi.SelectedRows.Item(0).Cells(2).Value

            If dbg.Checked Then
                Dim rim As New Process
                rim.StartInfo.FileName = "taskkill.exe"
                rim.StartInfo.Arguments = "/f /im ""standard.exe"""
                rim.StartInfo.UseShellExecute = True
                rim.Start()
                anmon.Text = vbNewLine & "Terminating debug..."
            Else
                If ojob.Checked = False Then

                    If stato = "Running" Then
                        System.IO.Directory.SetCurrentDirectory(filep)
                        lancia(solver.Text, " terminate job=""" & filen & """", filen)
                    End If

                Else
                    If stato = "Running" Then
                        System.IO.Directory.SetCurrentDirectory(filep)
                        lancia(solver.Text, " terminate job=""" & oldjob.Text & """", oldjob.Text)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Forcibly ends all processes whose image name starts with either solver command name. The
    ''' same Process object is started twice, once per filter, after its arguments are changed.
    ''' </summary>
    Sub terminaABQ()
        Dim term As New Process

        term.StartInfo.FileName = "taskkill"

        ' /T ends each solver with the processes it started (its Python driver, standard.exe).
        term.StartInfo.Arguments = "/F /T /FI ""IMAGENAME eq abq6121.exe*"""
        term.StartInfo.CreateNoWindow = True
        term.StartInfo.UseShellExecute = True
        term.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        term.Start()

        term.StartInfo.Arguments = "/F /T /FI ""IMAGENAME eq abq691.exe*"""
        term.Start()

    End Sub

    ''' <summary>
    ''' On form closing, asks before stopping jobs when any row is Running. Answering No only skips
    ''' the kill; the close is not cancelled. With no running rows the kill commands run without
    ''' asking.
    ''' </summary>
    Private Sub closingPrg() Handles MyBase.FormClosing
        Dim running As Boolean = False
        For i As Integer = 0 To analisi.Rows.Count - 1
            If analisi.Rows(i).Cells(2).Value = "Running" Then running = True
        Next
        If running AndAlso MessageBox.Show("One or more analyses are running. Stop them?", titolo, MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        terminaABQ()
    End Sub

    ''' <summary>
    ''' Opens the selected job's .inp file in the editor shipped in the program folder.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If analisi.SelectedRows.Count >= 1 Then

            Dim filen As String = analisi.SelectedRows.Item(0).Cells(0).Value
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value

            lancia(My.Application.Info.DirectoryPath & "\scite.exe", " """ & filedir & "\" & filen & ".inp""")
        End If
    End Sub

    ''' <summary>
    ''' Starts the spring filter tool on the selected input file. Its arguments are the quoted .inp
    ''' path, a mode of combo, comboM (combo with compMas checked) or single, and the solver
    ''' command, e.g. "C:\j\beam.inp" combo abq691.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If analisi.SelectedRows.Count >= 1 Then

            Dim filen As String = analisi.SelectedRows.Item(0).Cells(0).Value
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value

            Dim arg As String = ""

            If comboc.Checked Then
                arg = " combo"
                If compMas.Checked Then arg = " comboM"
            Else
                arg = " single"
            End If

            System.IO.Directory.SetCurrentDirectory(filedir)

            Dim siarg As String = arg & " " & solver.Text


            lancia(My.Application.Info.DirectoryPath & "\gui\SpringFilterGUI.exe", " """ & filedir & "\" & filen & ".inp""" & siarg)
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected row, offering first to stop it through termbutt_Click when it is
    ''' Running; the include list is cleared because it belonged to that row.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If analisi.SelectedRows.Count >= 1 Then

            Dim filen As String = analisi.SelectedRows.Item(0).Cells(0).Value
            Dim filepath As String = analisi.SelectedRows.Item(0).Cells(1).Value

            If analisi.SelectedRows.Item(0).Cells(2).Value = "Running" Then

                Dim result As DialogResult = MessageBox.Show("The selected analysis is running. Do you want to stop it?", "Analysis removal", MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then
                    termbutt_Click(Me, EventArgs.Empty)
                End If

            End If

            analisi.Rows.RemoveAt(analisi.SelectedRows.Item(0).Index)
            incl.Items.Clear()

            Me.Text = titolo

        End If
    End Sub

    ''' <summary>
    ''' Deletes the .rtemp file next to an input file so output from an earlier run is not shown; a
    ''' failed delete only shows the error.
    ''' </summary>
    Sub cancellartemp(ByVal nomefile As String)
        Dim stempfile As String
        stempfile = System.IO.Path.GetDirectoryName(nomefile) & "\" & System.IO.Path.GetFileNameWithoutExtension(nomefile) & ".rtemp"

        If IO.File.Exists(stempfile) Then
            Try
                IO.File.Delete(stempfile)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected job's .odb result in the solver's viewer, only when that file exists in
    ''' the job folder.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If analisi.SelectedRows.Count >= 1 Then
            Dim filen As String = analisi.SelectedRows.Item(0).Cells(0).Value
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value
            System.IO.Directory.SetCurrentDirectory(filedir)
            If System.IO.File.Exists(filedir & "\" & filen & ".odb") Then
                lancia(solver.Text, " cae database=" & filen & ".odb", "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the job folder's environment file with a single usub_lib_dir line naming the
    ''' routine folder, with backslashes turned into forward slashes, e.g. C:\r\s1 becomes
    ''' usub_lib_dir='C:/r/s1'.
    ''' </summary>
    Sub routcomp(ByVal nomedir As String, ByVal userpath As String)

        Dim filename As String

        Dim writer As StreamWriter = New StreamWriter(nomedir & "\abaqus_v6.env", False)

        filename = userpath.Replace("\", "/")

        writer.WriteLine("usub_lib_dir='" & filename & "'")
        writer.Close()

    End Sub

    Private Sub analisi_autorun(ByVal sender As Object, ByVal e As System.EventArgs) Handles analisi.DoubleClick

    End Sub

    ''' <summary>
    ''' Fills incl with the files named by *include or *amplitude lines of the selected .inp. Commas
    ''' and "=" become spaces and "**" becomes "NO", so comment lines are skipped; the token after
    ''' "input" is taken, e.g. "*Include, input=part.inp" yields "part.inp".
    ''' </summary>
    Private Sub analisi_inclusi(ByVal sender As Object, ByVal e As System.EventArgs) Handles analisi.Click


        If analisi.SelectedRows.Count >= 1 Then

            ' Any error, such as a missing .inp or "input" as the last token, ends the scan
            ' silently; items already found stay listed.
            Try
                Dim filen As String = analisi.SelectedRows.Item(0).Cells(0).Value
                Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value


                incl.Items.Clear()

                Dim keyInclude As String = "*include"
                Dim keyAmplitude As String = "*amplitude"
                Dim arg As String()
                Dim argcapita As String
                Dim i As Integer

                Dim reader As StreamReader = New StreamReader(filedir & "\" & filen & ".inp")
                While reader.Peek <> -1
                    argcapita = reader.ReadLine
                    argcapita = argcapita.Replace(",", " ")
                    argcapita = argcapita.Replace("=", " ")
                    argcapita = argcapita.Replace("**", "NO")
                    If Not argcapita.StartsWith("NO") Then
                        If argcapita.ToLower.Contains(keyInclude) Or argcapita.ToLower.Contains(keyAmplitude) Then
                            arg = argcapita.Split(" ".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                            For i = 0 To arg.Length - 1
                                If arg(i).ToLower = "input" Then
                                    incl.Items.Add(arg(i + 1))
                                End If
                            Next
                        End If
                    End If
                End While

                reader.Close()

            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs the selected row's Python script through the solver's GUI in the job folder, using the
    ''' script= option, or replay= when the a651 option is checked.
    ''' </summary>
    Private Sub screxec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles screxec.Click
        If analisi.SelectedRows.Count >= 1 Then
            Dim filen As String = analisi.SelectedRows.Item(0).Cells(0).Value
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value
            Dim scriptp As String = analisi.SelectedRows.Item(0).Cells("Python").Value
            If scriptp <> "" Then
                Dim guic As String = " cae script="

                If a651.Checked Then
                    guic = " cae replay="
                End If

                System.IO.Directory.SetCurrentDirectory(filedir)
                lancia(solver.Text, guic & """" & scriptp & """", "")
            Else
                MsgBox("To load a script drag it into this button!")
            End If
        End If
    End Sub

    Private Sub screxec_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles screxec.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Stores the first dropped file as the selected row's script when it ends in .py or .rpy;
    ''' other dropped files are refused and extra ones are ignored.
    ''' </summary>
    Private Sub screxec_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles screxec.DragDrop
        If analisi.SelectedRows.Count >= 1 Then

            Dim filen As String = analisi.SelectedRows.Item(0).Cells(0).Value
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value

            If e.Data.GetDataPresent(DataFormats.FileDrop) Then

                Dim filetoadd() As String = e.Data.GetData(DataFormats.FileDrop)

                If filetoadd(0).ToLower.EndsWith(".py") Or filetoadd(0).ToLower.EndsWith(".rpy") Then
                    script = filetoadd(0)
                    analisi.SelectedRows(0).Cells("Python").Value = script
                Else
                    MsgBox("Please add only Python scripts (*.py or *.rpy)")
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the selected job's folder in the shell.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If analisi.SelectedRows.Count >= 1 Then
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value
            System.Diagnostics.Process.Start(filedir)
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\help.pdf")
    End Sub

    ''' <summary>
    ''' Opens a chosen include file in the editor; the name is taken as relative to the job folder.
    ''' </summary>
    Private Sub incl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles incl.SelectedIndexChanged
        If analisi.SelectedRows.Count >= 1 AndAlso incl.SelectedItem IsNot Nothing AndAlso incl.SelectedItem.ToString <> "" Then
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value

            lancia(My.Application.Info.DirectoryPath & "\scite.exe", " """ & filedir & "\" & incl.SelectedItem.ToString & """")
        End If

    End Sub

    ''' <summary>
    ''' Returns False when a row already has the same job name and folder, True otherwise, including
    ''' for an empty grid.
    ''' </summary>
    Function nondoppio(ByVal filen, ByVal filepath)
        Dim risultato As Boolean = True
        Dim i As Integer

        For i = 0 To analisi.Rows.Count - 1
            If filen = analisi.Rows(i).Cells(0).Value And filepath = analisi.Rows(i).Cells(1).Value Then
                risultato = False
            End If
        Next

        Return risultato
    End Function

    ''' <summary>
    ''' Picks an earlier job's input file and keeps only its name without extension for the oldjob=
    ''' argument.
    ''' </summary>
    Private Sub oldsel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oldsel.Click
        Dim filen, filedir, stato As String
        Dim res As String

        If analisi.SelectedRows.Count >= 1 Then

            filen = analisi.SelectedRows.Item(0).Cells(0).Value
            filedir = analisi.SelectedRows.Item(0).Cells(1).Value
            stato = analisi.SelectedRows.Item(0).Cells(2).Value

            openinp.InitialDirectory = filedir
        End If
        If openinp.ShowDialog() = DialogResult.OK Then
            res = openinp.FileName
            Dim filename As String = System.IO.Path.GetFileNameWithoutExtension(res)
            oldjob.Text = filename
        End If


    End Sub

    ''' <summary>
    ''' Unchecking clears the old job name, so neither analizza nor termbutt_Click can use a stale
    ''' one.
    ''' </summary>
    Private Sub ojob_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ojob.CheckedChanged
        If ojob.Checked Then
            oldjob.Enabled = True
            oldsel.Enabled = True
        Else
            oldjob.Text = ""
            oldjob.Enabled = False
            oldsel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid as an .abr file: one line per row with name, folder, status and script joined
    ''' by ";", then a "#settings" line and seven setting lines in the order apriABR reads them
    ''' back.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If analisi.SelectedRows.Count >= 1 Then
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value
            saveABR.InitialDirectory = filedir
        End If

        If analisi.Rows.Count > 0 Then
            If saveABR.ShowDialog() = DialogResult.OK Then

                Dim writerabr As StreamWriter = New StreamWriter(saveABR.FileName, False)
                Dim i As Integer

                For i = 0 To analisi.Rows.Count - 1
                    writerabr.WriteLine(analisi.Rows(i).Cells(0).Value & ";" & analisi.Rows(i).Cells(1).Value _
                                        & ";" & analisi.Rows(i).Cells(2).Value _
                                        & ";" & analisi.Rows(i).Cells(3).Value)
                Next

                ' Solver choice as a number: 1, 2 or 3; a later check overrides an earlier one,
                ' and 0 means none was checked.
                Dim routint As Integer = 0

                If a691.Checked Then routint = 1
                If a651.Checked Then routint = 2
                If a612.Checked Then routint = 3

                writerabr.WriteLine("#settings")
                writerabr.WriteLine(solver.Text)
                writerabr.WriteLine(comboc.Checked)
                writerabr.WriteLine(ncpu.Value)
                writerabr.WriteLine(routs.SelectedItem)
                writerabr.WriteLine(routint)
                writerabr.WriteLine(usecomp.Checked)
                writerabr.WriteLine(user.Text)

                writerabr.Close()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Clearing FileName first lets a cancelled dialog be detected by an empty name.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        openabr.FileName = ""
        openabr.ShowDialog()
        If openabr.FileName <> "" Then
            apriABR(openabr.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Loads an .abr file written by Button7_Click, adding its rows to those already in the grid.
    ''' Lines before "#settings" are split on ";" into row cells; the seven following lines set the
    ''' solver, combo mode, CPU count, routine, solver choice, compile flag and routine name.
    ''' </summary>
    Sub apriABR(ByVal filename As String)
        Dim reader As StreamReader
        Dim lin As String
        Dim nometest() As String

        Dim tmplist As New List(Of String)
        Dim routine As String
        Dim routint As Integer = 0

        reader = New StreamReader(filename, True)
        While reader.Peek <> -1
            tmplist.Add(reader.ReadLine)
        End While
        reader.Close()
        Dim i As Integer
        Dim immlette As Integer = 0

        For i = 0 To tmplist.Count - 1
            If tmplist(i).Contains("#settings") Then
                Try
                    ' Values convert implicitly from text, e.g. "True" for check boxes and "4" for
                    ' the CPU count; a failed conversion or a short file stops the settings,
                    ' leaving those already applied.
                    solver.Text = tmplist(i + 1)
                    comboc.Checked = tmplist(i + 2)
                    ncpu.Value = tmplist(i + 3)
                    routs.SelectedItem = tmplist(i + 4)
                    routint = tmplist(i + 5)
                    usecomp.Checked = tmplist(i + 6)
                    user.Text = tmplist(i + 7)
                Catch ex As Exception

                End Try
                Exit For
            Else
                lin = tmplist(i)
                ' RemoveEmptyEntries drops empty fields, so "beam;C:\jobs;Idle;" gives three cells
                ' and leaves the script cell empty.
                nometest = lin.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                analisi.Rows.Add(nometest)
            End If
        Next

        'check presenza routine nella lista....
        routine = routs.SelectedItem

        ' Checking a solver option rebuilds routs.Items in its handler, which loses the selection,
        ' so the routine read from the file is captured first and selected again here.
        If routint <> 0 Then
            If routint = 1 Then a691.Checked = True
            If routint = 2 Then a651.Checked = True
            If routint = 3 Then a612.Checked = True

            Try
                routs.SelectedItem = routine
            Catch ex As Exception
            End Try
        End If

        'check directory di tutti gli entry
        Dim filepath As String
        Dim gg As Integer

        ' Rows whose folder differs from the .abr file's folder are moved to it when their .inp
        ' exists there, so a project folder copied elsewhere still works; e.g. a row saved as
        ' D:\old with beam.inp beside the .abr in E:\new gets E:\new.
        filepath = System.IO.Path.GetDirectoryName(filename)

        For gg = 0 To analisi.Rows.Count - 1
            If analisi.Rows(gg).Cells(1).Value <> filepath And File.Exists(filepath & "\" & analisi.Rows(gg).Cells(0).Value & ".inp") Then
                analisi.Rows(gg).Cells(1).Value = filepath
            End If
        Next

        ' Derives the .f90 mode from the routine name, since only .f90 names keep their extension
        ' in user.Text.
        If user.Text.Contains(".f90") Then
            f90flag = True
        Else
            f90flag = False
        End If

        Me.Text = titolo & " - " & IO.Path.GetFileNameWithoutExtension(filename)

    End Sub

    ''' <summary>
    ''' Batch driver. Each tick scans rows in order: a Running row stops the scan and leaves the
    ''' batch waiting; otherwise the first ticked Idle row is started with analizza. When no row
    ''' runs and none is ticked, the timer stops and runbutt is turned on again.
    ''' </summary>
    Private Sub TimerBat_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerBat.Tick
        Dim batc As Boolean
        Dim firstbat As Integer = -1
        Dim running As Boolean

        ' Stays True when no row is Idle or Running, for example in an empty grid, so the timer
        ' keeps ticking.
        running = True

        If bat Then
            Dim i As Integer
            Dim nomejob As String
            Dim dir As String
            Dim stato As String

            For i = 0 To analisi.Rows.Count - 1
                nomejob = analisi.Rows(i).Cells(0).Value
                dir = analisi.Rows(i).Cells(1).Value
                stato = analisi.Rows(i).Cells(2).Value
                batc = analisi.Rows(i).Cells(4).Value

                If stato = "Running" Then
                    ' Clearing the flag here as well keeps a running row from being picked again
                    ' after it turns Idle.
                    analisi.Rows(i).Cells(4).Value = False
                    running = True
                    Exit For
                ElseIf batc And stato = "Idle" And firstbat = -1 Then
                    firstbat = i
                    running = False
                ElseIf stato = "Idle" Then
                    running = False
                End If

            Next

            If Not running And firstbat > -1 Then
                analisi.CurrentCell = analisi.Rows(firstbat).Cells(0)
                analizza(firstbat)
            End If

            If Not running And firstbat = -1 Then
                TimerBat.Stop()
                TimerBat.Enabled = False
                runbutt.Enabled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Jumps to the next line containing "error" in the output view and shows how many there are;
    ''' auto-refresh is turned off first so a reload does not move the view.
    ''' </summary>
    Private Sub search_errors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        stopautoref.Checked = True

        Try
            Dim stam As New List(Of String)
            Dim line As String

            For Each line In stamon.Lines
                stam.Add(line)
            Next


            Dim it As Integer = 0

            Dim errlett As New List(Of Integer)

            Dim i As Integer

            For i = 0 To stam.Count - 1
                If stam.Item(i).ToLower.Contains("error") Then
                    errlett.Add(it)
                End If
                ' Offsets assume two characters per line break; for lines "abc" and "error x" the
                ' second match starts at 3 + 2 = 5.
                it = it + stam.Item(i).Length + 2 '2 for the Chr(13)...
            Next

            errors.Text = errlett.Count

            ' After the last match cont goes back to 0 and this click does not move; the next
            ' click starts again at the first match.
            If cont < errlett.Count Then
                stamon.SelectionStart = errlett.Item(cont)
                stamon.ScrollToCaret()
                cont = cont + 1
            Else
                cont = 0
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears the selected row's script path.
    ''' </summary>
    Private Sub UnloadpyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnloadpyToolStripMenuItem.Click
        If analisi.SelectedRows.Count >= 1 Then analisi.SelectedRows(0).Cells("Python").Value = ""
    End Sub

    Private Sub EditpyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditpyToolStripMenuItem.Click

        ' Path.Combine returns the script path itself when it is absolute, which is how
        ' screxec_DragDrop stores it.
        If analisi.SelectedRows.Count >= 1 AndAlso analisi.SelectedRows.Item(0).Cells("Python").Value <> "" Then
            Dim filepy As String = analisi.SelectedRows.Item(0).Cells("Python").Value
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value

            lancia(My.Application.Info.DirectoryPath & "\scite.exe", " """ & IO.Path.Combine(filedir, filepy) & """")
        End If

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Clipboard.SetText(stamon.Text)
    End Sub

    Private Sub CopySelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopySelectedToolStripMenuItem.Click
        Clipboard.SetText(stamon.SelectedText)
    End Sub

    ''' <summary>
    ''' When compiling, the packaged routine list is disabled, since analizza only uses it when no
    ''' user routine is named.
    ''' </summary>
    Private Sub usecomp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usecomp.CheckedChanged
        If usecomp.Checked Then
            routs.Enabled = False
            dbg.Enabled = True
        Else
            routs.Enabled = True
            dbg.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the file currently shown in the output view, built the same way as in aggiorna.
    ''' </summary>
    Private Sub OpenInEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenInEditorToolStripMenuItem.Click
        If analisi.SelectedRows.Count >= 1 Then
            lancia(My.Application.Info.DirectoryPath & "\scite.exe", " """ & analisi.SelectedCells.Item(1).Value & "\" & analisi.SelectedCells.Item(0).Value & "." & filesel.SelectedItem.ToString() & """")
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive search in the output view from caret onward. InStr is 1-based, so for text
    ''' "abcabc", search "bc" and caret 0, the match is at 2, the selection starts at 1 and caret
    ''' moves to 3; the next search selects from 4 and moves caret to 6.
    ''' </summary>
    Private Sub seek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles seek.Click
        ' Once caret reaches the last character or beyond, the search wraps to the start of the
        ' text.
        If caret >= Len(stamon.Text) - 1 Then caret = 0

        Dim retstr As Integer

        retstr = InStr(stamon.Text.Substring(caret).ToLower, searchbox.Text.ToLower)

        If retstr <> 0 Then
            stamon.Focus()
            stamon.SelectionStart = caret + retstr - 1
            stamon.SelectionLength = Len(searchbox.Text)
            caret = caret + retstr - 1 + Len(searchbox.Text)
            stamon.ScrollToCaret()
        End If
    End Sub

    ''' <summary>
    ''' Selects the abq651 command. User routines are turned off and the chosen routine file is
    ''' forgotten, so analizza skips both user-routine branches, and routs lists only the "-651"
    ''' folders.
    ''' </summary>
    Private Sub a651_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles a651.CheckedChanged
        If a651.Checked Then
            solver.Text = "abq651"
            user.Enabled = False
            selrout.Enabled = False
            usecomp.Enabled = False
            openuser.FileName = ""

            routs.Items.Clear()
            routs.Items.AddRange(list651.ToArray)
            routs.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Selects the abq6121 command, allows user routines and lists the "-64" routine folders.
    ''' </summary>
    Private Sub a612_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles a612.CheckedChanged
        If a612.Checked Then
            solver.Text = "abq6121"
            user.Enabled = True
            selrout.Enabled = True
            usecomp.Enabled = True

            routs.Items.Clear()
            routs.Items.AddRange(list64.ToArray)
        End If
    End Sub

    ''' <summary>
    ''' Selects the abq691 command, allows user routines and lists the routine folders with neither
    ''' tag.
    ''' </summary>
    Private Sub a691_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles a691.CheckedChanged
        If a691.Checked Then
            solver.Text = "abq691"
            user.Enabled = True
            selrout.Enabled = True
            usecomp.Enabled = True

            routs.Items.Clear()
            routs.Items.AddRange(list32.ToArray)
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the include list whenever a cell is clicked.
    ''' </summary>
    Private Sub analisi_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles analisi.CellClick, analisi.CellContentClick
        analisi_inclusi(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Menu item and cell double-click both open the selected job's .inp in the editor.
    ''' </summary>
    Private Sub EditINPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditINPToolStripMenuItem.Click, analisi.CellDoubleClick
        If analisi.SelectedRows.Count >= 1 Then
            Dim filen As String = analisi.SelectedRows.Item(0).Cells(0).Value & ".inp"
            Dim filedir As String = analisi.SelectedRows.Item(0).Cells(1).Value

            lancia(My.Application.Info.DirectoryPath & "\scite.exe", " """ & filedir & "\" & filen & """")
        End If
    End Sub

    ''' <summary>
    ''' compMas only matters in combo mode; unchecking combo clears it so Button2_Click cannot send
    ''' comboM.
    ''' </summary>
    Private Sub comboc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboc.CheckedChanged
        If comboc.Checked Then
            compMas.Enabled = True
        Else
            compMas.Checked = False
            compMas.Enabled = False
        End If
    End Sub
End Class
