Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection

''' <summary>What the tests need to drive the forms as a user would, in this process.</summary>
Module Ui
    ''' <summary>Texts of the message boxes answered since the last Answer call.</summary>
    Public Messages As New List(Of String)
    Private reply As String = "OK"
    Private WithEvents closer As New Timer With {.Interval = 150}

    ''' <summary>From now on, answers each message box and file dialog with the button of that
    ''' text (a file dialog takes the file name set before it); one without it is closed.</summary>
    Sub Answer(buttonText As String)
        reply = buttonText
        Messages.Clear()
        closer.Start()
    End Sub

    Private Sub closer_Tick(sender As Object, e As EventArgs) Handles closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim kind As Type = f.GetType()
            If kind.Name = "MessageBoxForm" Then
                Messages.Add(CStr(kind.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim buttons = CType(kind.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button())
                Dim b = buttons.FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Text.Replace("&", "") = reply)
                If b IsNot Nothing Then b.PerformClick() Else f.Close()
            ElseIf kind.Name = "DialogForm" Then
                Dim b = f.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text = reply)
                If b IsNot Nothing Then b.PerformClick() Else f.Close()
            End If
        Next
    End Sub

    ''' <summary>Sets the program's command line, as My.Application.CommandLineArgs reads it.</summary>
    Sub SetArgs(app As Object, ParamArray args() As String)
        app.GetType().GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(app, New ReadOnlyCollection(Of String)(args))
    End Sub

    ''' <summary>Pumps the form's messages (its timers run) until the condition holds.</summary>
    Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 20) As Boolean
        Dim limit = DateTime.Now.AddSeconds(seconds)
        While Not condition() AndAlso DateTime.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return condition()
    End Function

    Sub Pump(seconds As Double)
        WaitFor(Function() False, seconds)
    End Sub

    ''' <summary>Raises the control's DragDrop handler with these files, as a drop would.</summary>
    Sub Drop(form As Form, handler As String, ParamArray files() As String)
        Dim data As New DataObject(DataFormats.FileDrop, files)
        Dim e As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        Invoke(form, handler, form, e)
    End Sub

    ''' <summary>Calls one of the form's own (private) event handlers.</summary>
    Function Invoke(form As Object, name As String, ParamArray args() As Object) As Object
        Dim m = form.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        If args.Length = 0 Then args = {form, EventArgs.Empty}
        Return m.Invoke(form, args)
    End Function

    ''' <summary>The running processes whose command line holds the text.</summary>
    Function ProcessesOf(text As String) As List(Of Process)
        Dim found As New List(Of Process)
        For Each p In Process.GetProcesses()
            Try
                If File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(text) Then found.Add(p)
            Catch ex As Exception
            End Try
        Next
        Return found
    End Function

    ''' <summary>A new empty folder for one test's files.</summary>
    Function NewFolder() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "abrun-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>An input with one SPRINGA element a stiffness, a step run in two increments to 1,
    ''' and what extra holds (an *INCLUDE, say).</summary>
    Function WriteInp(dir As String, job As String, stiffness() As Double, Optional extra As String = "",
                      Optional increment As String = "0.5") As String
        Dim sb As New Text.StringBuilder()
        sb.AppendLine("*HEADING").AppendLine("*NODE").AppendLine("1, 0., 0.").AppendLine("2, 1., 0.")
        For i = 0 To stiffness.Length - 1
            sb.AppendLine("*ELEMENT, TYPE=SPRINGA, ELSET=S" & i).AppendLine((101 + i) & ", 1, 2")
            sb.AppendLine("*SPRING, ELSET=S" & i).AppendLine().AppendLine(stiffness(i).ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        sb.Append(extra)
        sb.AppendLine("*STEP").AppendLine("*STATIC").AppendLine(increment & ", 1.").AppendLine("*END STEP")
        Dim file = Path.Combine(dir, job & ".inp")
        IO.File.WriteAllText(file, sb.ToString())
        Return file
    End Function

    ''' <summary>Runs the solver command (the stand-in on PATH) in the folder and waits for it.</summary>
    Sub Solve(dir As String, arguments As String)
        Dim p As New Process()
        p.StartInfo.FileName = "abq691"
        p.StartInfo.Arguments = arguments
        p.StartInfo.WorkingDirectory = dir
        p.StartInfo.UseShellExecute = False
        p.Start()
        p.WaitForExit()
    End Sub

    ''' <summary>A script that records its arguments in <paramref name="record"/> and hands them on
    ''' to <paramref name="target"/>, if one is given.</summary>
    Function Recorder(file As String, record As String, Optional target As String = "") As String
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" >> '" & record & "'" & vbLf &
                             If(target = "", "", target & " ""$@"" >> '" & record & "' 2>&1" & vbLf))
        Process.Start("chmod", "+x """ & file & """").WaitForExit()
        Return file
    End Function
End Module
