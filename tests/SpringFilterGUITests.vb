Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports SpringFilterGUI

''' <summary>
''' STA is needed because the tests show WinForms forms and the ZedGraph control from the test
''' thread.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SpringFilterGUITests
    Private forms As New List(Of Form1)

    <TearDown>
    Public Sub CloseForms()
        ' These tests leave their forms open, so every form is simply closed.
        For Each f In forms
            f.Close()
        Next
        forms.Clear()
    End Sub

    Private Function Open(ParamArray args() As String) As Form1
        ' Arguments are the input file, then a mode ("single" or "combo"), then a solver; they
        ' must be in place before Form1 is created.
        SetArgs(SpringFilterGUI.My.MyProject.Application, args)
        Dim f As New Form1()
        forms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Three springs: 12 reaches the largest displacement (1.5), 11 the largest force
    ''' (-50), at time 0.5.</summary>
    Private Function WriteCsv(dir As String) As String
        Dim file = Path.Combine(dir, "springs.csv")
        ' Each spring takes two columns, its U and then its force, under a header naming it; rows
        ' are at times 0, 0.5 and 1.
        IO.File.WriteAllText(file, "Time;U;11;U;12;U;13" & vbCrLf & "0;0;0;0;0;0;0" & vbCrLf &
                                   "0.5;0.25;-50;0.5;10;0.1;1" & vbCrLf & "1;-0.75;20;1.5;40;0.2;2" & vbCrLf)
        Return file
    End Function

    <Test>
    Public Sub CsvOnTheCommandLine_ListsSpringsMaximaLastTimeAndCount()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' it-IT uses "," as the decimal separator, yet the expected texts use ".", so reading and
        ' display must not follow the thread's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        Try
            Dim f = Open(WriteCsv(NewFolder()), "single")
            Assert.That(f.listb.Items, [Is].EqualTo({"11", "12", "13"}))
            ' allmaxY reads 50 for spring 11's force of -50, so maxima are taken by size and sign
            ' is dropped.
            Assert.That({f.allmaxX.Text, f.sprDmax.Text, f.allmaxY.Text, f.sprFmax.Text}, [Is].EqualTo({"1.5", "12", "50", "11"}))
            ' timeMax is the last time in the file and totmolle the number of springs.
            Assert.That({f.timeMax.Text, f.totmolle.Text}, [Is].EqualTo({"1", "3"}))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Test>
    Public Sub DroppedCsv_SelectFindMarkTimeAndClear()
        Dim f = Open()
        Assert.That(f.listb.Items.Count, [Is].EqualTo(0))
        Drop(f, "listb_DragDrop", WriteCsv(NewFolder()))
        f.listb.SelectedIndex = 0
        ' Spring 11: the largest |U| is 0.75 (from -0.75) and the largest |F| is 50, with one
        ' point per time row.
        Assert.That({f.maxX.Text, f.maxY.Text}, [Is].EqualTo({"0.75", "50"}))
        Assert.That(f.zgc1.GraphPane.CurveList(0).Points.Count, [Is].EqualTo(3))

        f.sprnum.Text = "13"
        ' An exact match is chosen first: "13" selects 13, not 11 or 12.
        f.findbutt.PerformClick()
        Assert.That(f.listb.SelectedItem, [Is].EqualTo("13"))
        f.sprnum.Text = "1"
        ' Enter, Chr(13), in the box runs the same search.
        Invoke(f, "sprnum_Return", f.sprnum, New KeyPressEventArgs(Chr(13)))
        Assert.That(f.listb.SelectedItem, [Is].EqualTo("11"), "no exact match: the first holding it")
        ' Clicking the largest-displacement label selects spring 12, the one it names.
        Invoke(f, "sprDmax_Click")
        Assert.That(f.listb.SelectedItem, [Is].EqualTo("12"))

        f.timesel.Text = "0.5"
        f.Button1.PerformClick()
        ' Spring 12 at time 0.5 reads U 0.5, F 10, and a marker curve is added beside the spring's
        ' curve.
        Assert.That({f.xval.Text, f.yval.Text}, [Is].EqualTo({"0.5", "10"}))
        Assert.That(f.zgc1.GraphPane.CurveList.Count, [Is].EqualTo(2))
        f.timesel.Text = "end"
        Invoke(f, "timesel_Return", f.timesel, New KeyPressEventArgs(Chr(13)))
        ' A time that is not a number removes the marker and leaves only the spring's curve.
        Assert.That(f.zgc1.GraphPane.CurveList.Count, [Is].EqualTo(1), "no number, no point")
        f.timesel.Text = "0.5"
        f.Button1.PerformClick()
        ' Button2 clears the marker placed just before.
        f.Button2.PerformClick()
        Assert.That(f.zgc1.GraphPane.CurveList.Count, [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub ExportImageAndExtractSeries_WriteTheDrawnCurve()
        Dim dir = NewFolder()
        Dim f = Open(WriteCsv(dir), "single")
        ' Index 1 is spring 12.
        f.listb.SelectedIndex = 1
        f.saveimage.FileName = Path.Combine(dir, "plot.bmp")
        Answer("Save")
        f.exportIMG.PerformClick()
        Using img = Drawing.Image.FromFile(Path.Combine(dir, "plot.bmp"))
            Assert.That(img.Width, [Is].GreaterThan(0))
        End Using
        File.Delete(Path.Combine(dir, "plot.bmp"))
        Answer("Cancel")
        f.exportIMG.PerformClick()
        Assert.That(File.Exists(Path.Combine(dir, "plot.bmp")), [Is].False, "a cancelled export writes nothing")

        ' "No" declines opening the CSV once it is written.
        Answer("No")
        f.extrSV.PerformClick()
        Assert.That(Messages, [Is].EqualTo({"CSV file created! Open it?"}))
        ' The series file is named after the source CSV and the spring. It keeps U;F pairs, for
        ' example "1.5;40", and drops the time column.
        Assert.That(File.ReadAllLines(Path.Combine(dir, "springs_spring_12.csv")), [Is].EqualTo({"U;F", "0;0", "0.5;10", "1.5;40"}))
    End Sub

    <Test>
    Public Sub Inp_IsFilteredThroughTheSolver_AndExtractsSdv()
        Dim dir = NewFolder()
        Dim inp = WriteInp(dir, "two", {100, 250})
        Solve(dir, "job=two")
        ' An .inp with a solver name goes through the solver. The listed springs are the element
        ' numbers 101 and 102 that WriteInp gives.
        Dim f = Open(inp, "single", "abq691")
        Assert.That(f.listb.Items, [Is].EqualTo({"101", "102"}))
        ' The largest force, 250, belongs to spring 102, the stiffer spring at full displacement
        ' 1.
        Assert.That({f.allmaxY.Text, f.sprFmax.Text, f.allmaxX.Text, f.timeMax.Text}, [Is].EqualTo({"250", "102", "1", "1"}))

        f.listb.SelectedIndex = 1
        f.numVars.Text = "3"
        Answer("No")
        f.extrSV.PerformClick()
        ' With numVars set to 3, three SDV columns are written; SDV1 and SDV2 follow displacement
        ' and force (0.5 and 125 at time 0.5), and SDV3 stays 0.
        Assert.That(File.ReadAllLines(Path.Combine(dir, "two_SDV_102.csv")), [Is].EqualTo({"Time;SDV1;SDV2;SDV3", "0;0;0;0", "0.5;0.5;125;0", "1;1;250;0"}))
    End Sub

    <Test>
    Public Sub Inp_InComboMode_ListsTwoSeriesASpringAndCountsSprings()
        Dim dir = NewFolder()
        Dim inp = WriteInp(dir, "two", {100, 250})
        Solve(dir, "job=two")
        Dim f = Open(inp, "combo", "abq691")
        ' In combo mode each spring gives an N and a V series.
        Assert.That(f.listb.Items, [Is].EqualTo({"N101", "V101", "N102", "V102"}))
        ' totmolle counts 2 springs, not 4 series.
        Assert.That({f.totmolle.Text, f.sprFmax.Text}, [Is].EqualTo({"2", "N102"}))
        Invoke(f, "sprFmax_Click")
        Assert.That(f.listb.SelectedItem, [Is].EqualTo("N102"))
        Assert.That(f.maxY.Text, [Is].EqualTo("250"))
    End Sub

    <Test>
    Public Sub NumVarsFallsBackTo99_And64bitSwitchesTheSolver()
        Dim f = Open()
        f.numVars.Text = "many"
        ' Text that is not a number puts 99 back into the box.
        Assert.That(f.numVars.Text, [Is].EqualTo("99"))
        ' absolver is private, so it is read through reflection.
        Dim solver = GetType(Form1).GetField("absolver", BindingFlags.NonPublic Or BindingFlags.Instance)
        f.b64.Checked = True
        ' b64 switches absolver between abq6121 and abq691, both ways.
        Assert.That(solver.GetValue(f), [Is].EqualTo("abq6121"))
        f.b64.Checked = False
        Assert.That(solver.GetValue(f), [Is].EqualTo("abq691"))
    End Sub
End Class
