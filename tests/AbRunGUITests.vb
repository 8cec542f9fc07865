Imports System.IO
Imports AbRunGUI

''' <summary>
''' STA is needed because the tests show WinForms forms and read the Clipboard from the test thread.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class AbRunGUITests
    ''' <summary>
    ''' Every form opened by Open is kept here so that TearDown closes it, even when an assertion
    ''' fails midway.
    ''' </summary>
    Private forms As New List(Of main)
    Private bin As String = AbRunGUI.My.MyProject.Application.Info.DirectoryPath
    ''' <summary>
    ''' The routine folder sits in the program's own folder; the save test expects "sRoutine" among
    ''' the routs items, and the env file must name this path.
    ''' </summary>
    Private routine As String = Path.Combine(bin, "sRoutine")

    ''' <summary>
    ''' This runs once for the fixture, before any form is opened, so every main form finds at least
    ''' one routine folder holding an .obj file.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub RoutineBesideTheProgram()
        Directory.CreateDirectory(routine)
        ' The files are written empty: the tests look only at the folder being listed and named in
        ' abaqus_v6.env.
        File.WriteAllText(Path.Combine(routine, "umat.obj"), "")
        File.WriteAllText(Path.Combine(routine, "standardU.dll"), "")
    End Sub

    <TearDown>
    Public Sub CloseForms()
        ' Answering "OK" first restarts the closer, so a message box raised while closing is
        ' dismissed instead of blocking the tear-down.
        Answer("OK")
        For Each f In forms
            ' Some tests close their form themselves, and calling Close on a disposed form would
            ' throw.
            If Not f.IsDisposed Then f.Close()
        Next
        forms.Clear()
        ' Closing ends every solver through taskkill: the next test's own solver must not meet it.
        WaitFor(Function() ProcessesOf("taskkill").Count = 0, 10)
    End Sub

    Private Function Open(ParamArray args() As String) As main
        ' The command line must be set before the form is built, because whatever main reads from
        ' CommandLineArgs on loading sees only these values. For example, the save test reopens
        ' with a .abr path and gets its rows back.
        SetArgs(AbRunGUI.My.MyProject.Application, args)
        ' This clears Messages and starts the closer, so a box shown during loading is answered
        ' and is not counted against the test.
        Answer("OK")
        Dim f As New main()
        forms.Add(f)
        f.Show()
        ' Pumping once lets the Load and Shown handlers finish before the caller inspects the
        ' controls.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Cell 0 holds the job name, cell 1 its folder and cell 2 the state, which the tests see as
    ''' "Idle" or "Running".
    ''' </summary>
    Private Function Status(f As main, Optional row As Integer = 0) As String
        Return CStr(f.analisi.Rows(row).Cells(2).Value)
    End Function

    Private Sub Run(f As main, ParamArray inps() As String)
        ' With no files, Run starts whatever rows are already listed, as in the batch and compiler
        ' tests.
        If inps.Length > 0 Then Drop(f, "analisi_DragDrop", inps)
        ' overw is ticked before every run, whatever the test set earlier.
        f.overw.Checked = True
        f.runbutt.PerformClick()
    End Sub

    <Test>
    Public Sub SaveAbrThenStartWithIt_BringsBackRowsAndSettings()
        Dim dir = NewFolder()
        Dim a = Open()
        Assert.That(a.Text, Does.Contain("v2.1"))
        Assert.That(a.routs.Items, Has.Member("sRoutine"))
        ' "two" is written with two springs, so the rows differ in content as well as in name.
        Drop(a, "analisi_DragDrop", WriteInp(dir, "one", {100}), WriteInp(dir, "two", {100, 250}))
        a.a612.Checked = True
        a.comboc.Checked = True
        a.ncpu.Value = 3
        a.user.Text = "umat"
        a.usecomp.Checked = True
        ' The dialog takes the file name set before it is shown, and the closer then clicks Save.
        a.saveABR.FileName = Path.Combine(dir, "list.abr")
        Answer("Save")
        a.Button7.PerformClick()

        ' Opening a second form with the .abr path on the command line must restore everything the
        ' first form saved.
        Dim b = Open(Path.Combine(dir, "list.abr"))
        Assert.That(b.analisi.Rows.Count, [Is].EqualTo(2))
        Assert.That(b.analisi.Rows(1).Cells(0).Value, [Is].EqualTo("two"))
        Assert.That(b.analisi.Rows(1).Cells(1).Value, [Is].EqualTo(dir))
        Assert.That(b.a612.Checked And b.comboc.Checked And b.usecomp.Checked)
        ' With a612 ticked, the restored solver text reads abq6121.
        Assert.That({b.solver.Text, b.ncpu.Value.ToString(), b.user.Text}, [Is].EqualTo({"abq6121", "3", "umat"}))
        ' The title ends with the .abr file name without its extension.
        Assert.That(b.Text, Does.EndWith(" - list"))

        ' The file is deleted first, so that its absence after a cancelled save proves nothing was
        ' written.
        File.Delete(Path.Combine(dir, "list.abr"))
        Answer("Cancel")
        a.Button7.PerformClick()
        Assert.That(File.Exists(Path.Combine(dir, "list.abr")), [Is].False, "a cancelled save writes nothing")
    End Sub

    <Test>
    Public Sub Start_WithARoutineFolderHoldingNoObj_SaysSo()
        ' This folder holds no .obj file, which is the case that makes the form show the message
        ' on opening.
        Dim empty = Path.Combine(bin, "sEmpty")
        Directory.CreateDirectory(empty)
        Try
            Dim a = Open()
            Assert.That(Messages, [Is].EqualTo({"Any routine included in this program."}))
        Finally
            ' The folder is removed even when the assertion fails; otherwise every later Open in
            ' the run would find it beside the program.
            Directory.Delete(empty)
        End Try
    End Sub

    <Test>
    Public Sub DroppedInp_IsListedWithItsIncludes_OnceOnly()
        Dim dir = NewFolder()
        ' One *INCLUDE is active and one sits behind "**". The *AMPLITUDE line also names an INPUT
        ' file, so only part.inp and amp.txt should be listed.
        Dim inp = WriteInp(dir, "inc", {100}, "*INCLUDE, INPUT=part.inp" & vbLf & "** *INCLUDE, INPUT=old.inp" & vbLf &
                           "*AMPLITUDE, NAME=A, INPUT=amp.txt" & vbLf)
        ' A leftover .rtemp file for the job must be deleted when the input is dropped, as the
        ' assertion that follows checks.
        File.WriteAllText(Path.Combine(dir, "inc.rtemp"), "stale")
        Dim a = Open()
        Drop(a, "analisi_DragDrop", inp)
        Assert.That({a.analisi.Rows(0).Cells(0).Value, a.analisi.Rows(0).Cells(1).Value, Status(a)}, [Is].EqualTo({"inc", dir, "Idle"}))
        Assert.That(File.Exists(Path.Combine(dir, "inc.rtemp")), [Is].False)
        Assert.That(a.incl.Items, [Is].EqualTo({"part.inp", "amp.txt"}))

        ' Answer clears Messages, so that only the duplicate warning is compared.
        Answer("OK")
        Drop(a, "analisi_DragDrop", inp)
        Assert.That(Messages, [Is].EqualTo({"File already loaded"}))
        Assert.That(a.analisi.Rows.Count, [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub RunAnalysis_WithRoutine_RunsThenShowsLogStaAndOutput()
        Dim dir = NewFolder()
        Dim a = Open()
        Run(a, WriteInp(dir, "two", {100, 250}))
        ' "Running" must show within 5 s. The return to "Idle" then gets the default 20 s.
        Assert.That(WaitFor(Function() Status(a) = "Running", 5), "Running")
        Assert.That(WaitFor(Function() Status(a) = "Idle"), "Idle again")
        ' The env file written in the job folder points usub_lib_dir at the routine folder beside
        ' the program.
        Assert.That(File.ReadAllText(Path.Combine(dir, "abaqus_v6.env")), Does.Contain("usub_lib_dir='" & routine & "'"))
        Assert.That(File.ReadAllText(Path.Combine(dir, "two.LOG")), Does.Contain("COMPLETED"))
        ' The upper box is filled from the .sta file on the form's timers, so it is polled and the
        ' selector is expected to read "STA".
        Assert.That(WaitFor(Function() a.stamon.Text.Contains("COMPLETED SUCCESSFULLY"), 3), a.stamon.Text)
        Assert.That(a.filesel.Text, [Is].EqualTo("STA"))
        ' Each line in the lower box starts with the job name, for example "two: Abaqus JOB two
        ' COMPLETED".
        Assert.That(WaitFor(Function() a.anmon.Text.Contains("two: Abaqus JOB two COMPLETED"), 8), a.anmon.Text)
    End Sub

    <Test>
    Public Sub LowerBox_TakesASolverOutputThatIsStillEmpty()
        Dim dir = NewFolder()
        Dim a = Open()
        Drop(a, "analisi_DragDrop", WriteInp(dir, "two", {100}))
        ' An empty .rtemp written by hand, with no run, must still be taken into the lower box.
        File.WriteAllText(Path.Combine(dir, "two.rtemp"), "")
        a.anmon.Text = "before"
        ' The box starts as "before", so its change to empty can be told apart from no update at
        ' all.
        Assert.That(WaitFor(Function() a.anmon.Text <> "before", 7))
        Assert.That(a.anmon.Text, [Is].Empty)
    End Sub

    <Test>
    Public Sub RunAnalysis_WithCompilerAndSelectedSubroutine_WritesEnvSetsPathVariablesKeepsTheSubroutine()
        Dim dir = NewFolder()
        Dim umat = Path.Combine(dir, "umat.for")
        File.WriteAllText(umat, "      SUBROUTINE UMAT")
        ' The file is named after this machine and sits beside the program; each line after the
        ' "#" header is a variable name, a tab, then a value.
        Dim pathFile = Path.Combine(bin, "path-" & My.Computer.Name & ".txt")
        File.WriteAllText(pathFile, "# variables" & vbLf & "ABRUN_TEST_LIB" & vbTab & dir & ";" & vbLf)
        Try
            Dim a = Open()
            Drop(a, "analisi_DragDrop", WriteInp(dir, "comp", {100}))
            a.openuser.FileName = umat
            ' Selecting umat.for through openuser fills the user box with the file name without
            ' its extension.
            a.selrout.PerformClick()
            Assert.That(a.user.Text, [Is].EqualTo("umat"))
            a.usecomp.Checked = True
            a.dbg.Checked = True
            Run(a)
            Assert.That(WaitFor(Function() File.Exists(Path.Combine(dir, "comp.LOG")) AndAlso
                                    File.ReadAllText(Path.Combine(dir, "comp.LOG")).Contains("COMPLETED")), "completed")
            ' The selected Fortran source must be left byte for byte as it was after the run.
            Assert.That(File.ReadAllText(umat), [Is].EqualTo("      SUBROUTINE UMAT"))
            ' The dbg tick puts '/debug' into the env file, and usecomp puts in /machine:X86.
            Assert.That(File.ReadAllText(Path.Combine(dir, "abaqus_v6.env")), Does.Contain("'/debug'").And.Contain("/machine:X86"))
            ' The value from the path file must come first in the variable.
            Assert.That(Environment.GetEnvironmentVariable("ABRUN_TEST_LIB"), Does.StartWith(dir & ";"))
        Finally
            ' The path file is removed even if the run fails, so that later tests on this machine
            ' do not load the variable.
            File.Delete(pathFile)
        End Try
    End Sub

    <Test>
    Public Sub RunAnalysis_WithFaults_FindErrorsCountsThemSearchFindsAndCopies()
        Dim dir = NewFolder()
        Dim a = Open()
        ' An old job named "gone" together with a missing include gives a run that ends "exited
        ' with errors".
        a.ojob.Checked = True
        a.oldjob.Text = "gone"
        Run(a, WriteInp(dir, "bad", {100}, "*INCLUDE, INPUT=missing.inp" & vbLf))
        Assert.That(WaitFor(Function() File.Exists(Path.Combine(dir, "bad.LOG")) AndAlso
                                File.ReadAllText(Path.Combine(dir, "bad.LOG")).Contains("exited with errors")))
        ' Index 2 of filesel shows a file holding "***ERROR", which the upper box displays after a
        ' timer tick.
        a.filesel.SelectedIndex = 2
        Assert.That(WaitFor(Function() a.stamon.Text.Contains("***ERROR"), 3), a.stamon.Text)
        a.Button9.PerformClick()
        ' Button9 counts the errors in the shown text: two in this run.
        Assert.That(a.errors.Text, [Is].EqualTo("2"))
        ' The search ignores case: "MISSING.inp" selects the text as it appears, "missing.inp".
        a.searchbox.Text = "MISSING.inp"
        a.seek.PerformClick()
        Assert.That(a.stamon.SelectedText, [Is].EqualTo("missing.inp"))
        a.CopySelectedToolStripMenuItem.PerformClick()
        Assert.That(Clipboard.GetText(), [Is].EqualTo("missing.inp"))
        a.CopyToolStripMenuItem.PerformClick()
        Assert.That(Clipboard.GetText(), [Is].EqualTo(a.stamon.Text))
    End Sub

    <Test>
    Public Sub RemoveRunningItem_TerminatesItFirst()
        Dim dir = NewFolder()
        Dim a = Open()
        ' An increment of 0.05 means twenty increments to reach 1, so the job is still running
        ' when the row is removed.
        Run(a, WriteInp(dir, "long", {100}, increment:="0.05"))
        Assert.That(WaitFor(Function() Status(a) = "Running", 5))
        ' "Yes" confirms the warning that the row is running.
        Answer("Yes")
        a.Button3.PerformClick()
        Assert.That(Messages(0), Does.Contain("running"))
        Assert.That(a.analisi.Rows.Count, [Is].EqualTo(0))
        ' The .lck file disappears once the solver has been ended.
        Assert.That(WaitFor(Function() Not File.Exists(Path.Combine(dir, "long.lck")), 5))
        Assert.That(File.ReadAllText(Path.Combine(dir, "long.LOG")), Does.Contain("terminated"))
    End Sub

    <Test>
    Public Sub Batch_RunsTickedRowsOneAfterTheOther()
        Dim dir = NewFolder()
        Dim a = Open()
        ' Four rows are listed. b2 is left unticked, and "bad" carries a missing include so that
        ' it fails.
        Drop(a, "analisi_DragDrop", WriteInp(dir, "b1", {100}, increment:="0.25"), WriteInp(dir, "b2", {200}),
             WriteInp(dir, "b3", {300}, increment:="0.25"), WriteInp(dir, "bad", {100}, "*INCLUDE, INPUT=missing.inp" & vbLf))
        a.analisi.Rows(0).Cells("Batch").Value = True
        a.analisi.Rows(2).Cells("Batch").Value = True
        a.analisi.Rows(3).Cells("Batch").Value = True
        Dim record = Path.Combine(dir, "solver.txt")
        ' The solver is replaced by a script that appends each argument line to solver.txt and
        ' then calls abq691, so every start is recorded.
        a.solver.Text = Recorder(Path.Combine(dir, "solver"), record, "abq691")
        Dim both = False
        Run(a)
        ' The run button stays disabled for the whole batch and comes back only when it ends; that
        ' is the wait condition.
        Assert.That(a.runbutt.Enabled, [Is].False)
        Assert.That(WaitFor(Function()
                                ' both turns True if b1.lck and b3.lck are ever seen together at
                                ' one poll, which would mean the two rows ran at the same time.
                                both = both Or (File.Exists(Path.Combine(dir, "b1.lck")) And File.Exists(Path.Combine(dir, "b3.lck")))
                                Return a.runbutt.Enabled
                            End Function, 40), "batch ends")
        Assert.That(both, [Is].False)
        Assert.That(File.Exists(Path.Combine(dir, "b1.odb")) And File.Exists(Path.Combine(dir, "b3.odb")))
        ' b2 was not ticked, so it never runs.
        Assert.That(File.Exists(Path.Combine(dir, "b2.LOG")), [Is].False)
        ' The failing row must not be retried: "job=bad" appears exactly once in the record.
        Assert.That(File.ReadAllLines(record).Count(Function(l) l = "job=bad"), [Is].EqualTo(1), "the row with an error is started once")
    End Sub

    <Test>
    Public Sub DebugTerminateAndClosing_EndProcessesThroughTaskkill()
        Dim dir = NewFolder()
        WriteInp(dir, "long", {100}, increment:="0.05")
        Dim a = Open()
        Drop(a, "analisi_DragDrop", Path.Combine(dir, "long.inp"))
        ' With dbg ticked, termbutt only reports "Terminating debug..." in the lower box.
        a.dbg.Checked = True
        a.termbutt.PerformClick()
        Assert.That(a.anmon.Text, Does.Contain("Terminating debug..."))

        Dim job = New Process()
        ' The job is started outside the form, in the row's folder; the row must still turn
        ' "Running".
        job.StartInfo = New ProcessStartInfo("abq691", "job=long") With {.WorkingDirectory = dir, .UseShellExecute = False}
        job.Start()
        ' A copy of sleep named Python, started from the job folder, is a Python process the form
        ' did not start.
        File.Copy("/bin/sleep", Path.Combine(dir, "Python"))
        Dim python = Process.Start(Path.Combine(dir, "Python"), "30")
        Assert.That(WaitFor(Function() Status(a) = "Running", 5))
        Answer("Yes")
        a.Close()
        ' Closing while a row runs asks to stop it, and "Yes" lets the close go ahead.
        Assert.That(Messages, [Is].EqualTo({"One or more analyses are running. Stop them?"}))
        Assert.That(job.WaitForExit(5000), "taskkill ended the solver")
        ' Python must still be alive after 1 s, so it is killed here by hand.
        Assert.That(python.WaitForExit(1000), [Is].False, "another program's Python is left running")
        python.Kill()
    End Sub

    <Test>
    Public Sub SpringsResults_StartsSpringFilterGUIOnTheInpInItsMode()
        Dim gui = Path.Combine(bin, "gui")
        Directory.CreateDirectory(gui)
        ' SpringFilterGUI.exe is placed in a gui subfolder, as the form starts it; ZedGraph.dll
        ' goes beside it, where its resolve handler looks.
        For Each name In {"SpringFilterGUI.exe", "ZedGraph.dll"}
            File.Copy(Path.Combine(bin, name), Path.Combine(gui, name), True)
        Next
        Dim dir = NewFolder()
        Dim inp = WriteInp(dir, "two", {100, 250})
        ' The job is solved first, so its results exist for the filter to read.
        Solve(dir, "job=two")
        Dim a = Open()
        Drop(a, "analisi_DragDrop", inp)
        a.comboc.Checked = True
        a.compMas.Checked = True
        Try
            a.Button2.PerformClick()
            Dim csv = Path.Combine(dir, "two_SPRINGS.CSV")
            ' The filter runs as a separate process, so the test polls for a CSV holding at least
            ' one complete line.
            Assert.That(WaitFor(Function() File.Exists(csv) AndAlso File.ReadAllText(csv).Contains(vbLf), 20), "the filter ran")
            ' With comboc ticked, each spring gives an N and a V column, each paired with U.
            Assert.That(File.ReadAllLines(csv)(0), [Is].EqualTo("Time;U;N101;U;V101;U;N102;U;V102"))
        Finally
            ' A filter still open would outlive the test, so every SpringFilterGUI.exe process is
            ' killed, and a failed kill is ignored.
            For Each p In ProcessesOf("SpringFilterGUI.exe")
                Try
                    p.Kill()
                Catch ex As Exception
                End Try
            Next
        End Try
    End Sub

    <Test>
    Public Sub EditInp_HandsTheFileToTheEditor()
        Dim dir = NewFolder()
        Dim record = Path.Combine(dir, "edited.txt")
        ' A script named scite in its own folder records the path of each file it is handed.
        Recorder(Path.Combine(dir, "editor", "scite"), record)
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        ' The folder is put first on PATH, with ":" as the separator, so the form's call finds
        ' this script.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(dir, "editor") & ":" & oldPath)
        Try
            Dim a = Open()
            Drop(a, "analisi_DragDrop", WriteInp(dir, "two", {100}, "*INCLUDE, INPUT=part.inp" & vbLf))
            a.Button1.PerformClick()
            Assert.That(WaitFor(Function() File.Exists(record) AndAlso File.ReadAllText(record).Contains(vbLf), 5))
            Assert.That(File.ReadAllText(record).Trim(), [Is].EqualTo(Path.Combine(dir, "two.inp")))

            ' Selecting an include opens it in the editor as well, with its path taken from the
            ' input's folder; it becomes the second recorded line.
            a.incl.SelectedIndex = 0
            Assert.That(WaitFor(Function() File.ReadAllLines(record).Length = 2, 5))
            Assert.That(File.ReadAllLines(record)(1), [Is].EqualTo(Path.Combine(dir, "part.inp")))
        Finally
            ' PATH is restored even on failure, since it belongs to the whole test process.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub

    <Test>
    Public Sub OpenOdbAndExecuteScript_ReachTheSolversCae()
        Dim dir = NewFolder()
        Dim inp = WriteInp(dir, "two", {100, 250})
        Solve(dir, "job=two")
        Dim post = Path.Combine(dir, "scripts", "post.py")
        Directory.CreateDirectory(Path.GetDirectoryName(post))
        File.WriteAllText(post, "print('post')" & vbLf)
        Dim record = Path.Combine(dir, "cae.txt")
        Dim a = Open()
        Drop(a, "analisi_DragDrop", inp)
        a.solver.Text = Recorder(Path.Combine(dir, "solver"), record, "abq691")
        a.Button4.PerformClick()
        ' The recorder also appends abq691's output to the record, so the cae result ("spring 102:
        ' largest force 250") can be seen there.
        Assert.That(WaitFor(Function() File.Exists(record) AndAlso File.ReadAllText(record).Contains("spring 102: largest force 250"), 5))

        ' Dropping a script on screxec stores its path in the row's Python cell.
        Drop(a, "screxec_DragDrop", post)
        Assert.That(a.analisi.Rows(0).Cells("Python").Value, [Is].EqualTo(post))
        a.screxec.PerformClick()
        Assert.That(WaitFor(Function() File.ReadAllText(record).Contains("ran script " & post), 5), File.ReadAllText(record))
        a.a651.Checked = True
        ' With a651 ticked, the script is executed through a replay argument instead, as the
        ' record shows.
        a.solver.Text = Path.Combine(dir, "solver")
        a.screxec.PerformClick()
        Assert.That(WaitFor(Function() File.ReadAllText(record).Contains("replay=" & post), 5))

        ' After unloading, pressing screxec only asks for a script to be dropped.
        a.UnloadpyToolStripMenuItem.PerformClick()
        Answer("OK")
        a.screxec.PerformClick()
        Assert.That(Messages, [Is].EqualTo({"To load a script drag it into this button!"}))
    End Sub
End Class
