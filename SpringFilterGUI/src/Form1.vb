' Loads per-spring displacement and force series from a semicolon-separated table and plots one
' spring at a time with ZedGraph. A table is read directly (readCSV), or molleinp first runs an
' external helper on an .inp job and then reads the table that helper writes. Either path fills
' tabelle, mollel, timeSerie and the list box; selecting an entry copies that spring's points into
' the shared list field, sets the axis ranges and draws them, optionally marking the point at a
' typed time. Form1_Load must set the number culture before any parsing, and the loading flag
' keeps startup checkbox changes from resetting absolver.
Imports System.IO
Imports ZedGraph

Public Class Form1
    ''' <summary>
    ''' One spring's curve: vX (displacement) and vY (force) are parallel, so index k of both is one
    ''' point and, for series read by readCSV, the k-th parsed data row.
    ''' </summary>
    Public Class serie
        Public num As String
        Public vX As List(Of Double) = New List(Of Double)
        Public vY As List(Of Double) = New List(Of Double)
    End Class
    ''' <summary>
    ''' Spring name to its series, filled by readCSV or readCSV2 and read by the selection handler
    ''' and the max search.
    ''' </summary>
    Dim tabelle As New Dictionary(Of String, serie)
    ''' <summary>
    ''' Maps each spring name to itself; only its Count and positional Item are used, as the number
    ''' of springs in the loaded table.
    ''' </summary>
    Dim mollel As New Dictionary(Of String, String)
    ''' <summary>
    ''' Points of the spring plotted last; resizebutt_Click and the CSV export reuse them without
    ''' reloading.
    ''' </summary>
    Dim list As New ZedGraph.PointPairList
    ''' <summary>
    ''' Last loaded path; extrCSV_Click uses its extension to choose between running a helper and
    ''' writing the plotted points.
    ''' </summary>
    Dim fileinpg As String
    Dim titolo As String = "SpringFilter GUI v2.35 - G. Nortania 2010-2018"
    Dim timeActive As Boolean = False
    ''' <summary>
    ''' Time of each data row readCSV accepted, in the same order as every series' points.
    ''' </summary>
    Dim timeSerie As New List(Of Double)
    ''' <summary>
    ''' Program started to run the helper executables; a third command-line argument or the b64 box
    ''' replaces it.
    ''' </summary>
    Dim absolver As String = "abq691"
    Dim a651 As Boolean = False
    Dim loading As Boolean = True

    ''' <summary>
    ''' Adds one curve to the pane without clearing it, so callers clear CurveList first and can
    ''' then stack a second curve, as the time marker does.
    ''' </summary>
    Private Sub CreateGraph(zgc As ZedGraphControl, list As PointPairList, _
    ByVal title As String, xtit As String, ytit As String, Optional ByVal punti As Boolean = False)

        Dim myPane As GraphPane = zgc.GraphPane
        myPane.Title.Text = title
        myPane.XAxis.Title.Text = xtit
        myPane.YAxis.Title.Text = ytit
        myPane.Legend.IsVisible = False
        myPane.XAxis.MajorGrid.IsZeroLine = True
        myPane.YAxis.MajorGrid.IsZeroLine = True

        Dim mycurve As LineItem
        mycurve = myPane.AddCurve(title, list, Color.Blue, SymbolType.None)

        If punti Then
            mycurve.Symbol.Type = SymbolType.Circle
            mycurve.Symbol.Fill = New ZedGraph.Fill(Color.Red)
        End If

        myPane.Chart.Fill = New ZedGraph.Fill(Color.White)
        myPane.Fill = New ZedGraph.Fill(Color.White)

        zgc.AxisChange()
        zgc.Refresh()

    End Sub

    Private Sub listb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listb.SelectedIndexChanged

        ' SelectedIndex is -1 when nothing is selected, including after the list is cleared for a
        ' new file.
        If listb.SelectedIndex <> -1 Then

            zgc1.GraphPane.CurveList.Clear()
            ' Largest absolute displacement and force of this spring, shown rounded to 10
            ' decimals.
            Dim curMaxX As Double = 0
            Dim curMaxY As Double = 0
            list.Clear()
            Dim curr As String = CType(listb.SelectedItem, String)
            Try
                For ind As Integer = 0 To tabelle.Item(curr).vX.Count - 1
                    list.Add(tabelle.Item(curr).vX.Item(ind), tabelle.Item(curr).vY.Item(ind))
                    curMaxX = Math.Max(Math.Abs(tabelle.Item(curr).vX.Item(ind)), curMaxX)
                    curMaxY = Math.Max(Math.Abs(tabelle.Item(curr).vY.Item(ind)), curMaxY)
                Next
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' resizeplot reads the freshly filled list, so it must run after the loop and before
            ' drawing.
            resizeplot()
            CreateGraph(zgc1, list, "Spring " & listb.Items.Item(listb.SelectedIndex), "Disp", "Force")

            If timeActive = True AndAlso IsNumeric(timesel.Text) Then

                Dim listpoint As New ZedGraph.PointPairList
                ' Series index i1 is taken as the time index, which holds only while both lists
                ' were filled row by row. Index 0 is never matched, and the time must equal the
                ' typed value exactly. A time that is not a number marks no point.
                For i1 As Integer = 1 To timeSerie.Count - 1
                    If timeSerie.Item(i1) = CDbl(timesel.Text) Then
                        listpoint.Add(tabelle.Item(curr).vX.Item(i1), tabelle.Item(curr).vY.Item(i1))
                        xval.Text = tabelle.Item(curr).vX.Item(i1)
                        yval.Text = tabelle.Item(curr).vY.Item(i1)
                        Exit For
                    End If
                Next
                ' Drawn even when no time matched, giving an empty second curve with only the base
                ' curve visible.
                CreateGraph(zgc1, listpoint, "Spring " & listb.Items.Item(listb.SelectedIndex), "Disp", "Force", True)
            End If

            maxX.Text = Math.Round(curMaxX, 10)
            maxY.Text = Math.Round(curMaxY, 10)
        End If

    End Sub

    Private Sub listb_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles listb.DragEnter
        If e.Data.GetDataPresent(Windows.Forms.DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Only the first dropped file is used, and the old springs are cleared before its extension is
    ''' checked. An extension in mixed case such as ".Csv" matches neither branch and leaves the
    ''' list empty.
    ''' </summary>
    Private Sub listb_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles listb.DragDrop

        Cursor = Cursors.WaitCursor
        Refresh()
        zgc1.GraphPane.CurveList.Clear()

        If e.Data.GetDataPresent(Windows.Forms.DataFormats.FileDrop) Then
            Dim allfile() As String = e.Data.GetData(Windows.Forms.DataFormats.FileDrop)

            Dim Myfile As String = allfile.GetValue(0)
            fileinpg = Myfile

            listb.Items.Clear()
            tabelle.Clear()
            Me.Text = titolo & " - " & Path.GetFileName(Myfile)

            If System.IO.Path.GetExtension(Myfile) = ".csv" Or System.IO.Path.GetExtension(Myfile) = ".CSV" Then
                b64.Visible = False
                comboc.Visible = False
                readCSV(Myfile)
            ElseIf System.IO.Path.GetExtension(Myfile) = ".inp" Or System.IO.Path.GetExtension(Myfile) = ".INP" Then
                b64.Visible = True
                comboc.Visible = True
                molleinp(Myfile)
            End If
        End If

        Cursor = Cursors.Default
    End Sub

    Sub readCSV(ByVal filename As String)
        ' A missing file returns silently, leaving whatever the caller already cleared empty.
        If IO.File.Exists(filename) = False Then Exit Sub
        Dim objReader As New System.IO.StreamReader(filename)
        Dim separator As String = ";"
        Dim values() As String
        Dim fields() As String
        Dim strline As Integer

        ' On an empty file ReadLine gives Nothing and Split throws, which ends the read with a
        ' message.
        Try
            values = objReader.ReadLine.Split(separator.ToCharArray, StringSplitOptions.None)
        Catch ex As Exception
            MsgBox("CSV reading error.")
            objReader.Close()
            Exit Sub
        End Try

        If values.Length = 0 Then
            MsgBox("Empty results.")
            Exit Sub
        End If

        ' The search starts at column 1, so the first column is never taken as the cut. A header
        ' "Time;D1;F1;Time;D2" is cut to "Time;D1;F1".
        For i As Integer = 1 To values.Length - 1
            If values(i) = "Time" Then
                ReDim Preserve values(i - 1)
                Exit For
            End If
        Next

        ' A trailing separator yields an empty last cell, which is dropped here so it is not
        ' counted as a column.
        If values(values.Length - 1) = "" Then ReDim Preserve values(values.Length - 2)
        timeSerie.Clear()

        ' Integer assignment rounds the quotient half to even. With 5 header cells, (5-1)/2 = 2
        ' springs, named by cells 2 and 4, the force columns.
        strline = (values.Length - 1) / 2
        mollel.Clear()

        ' A duplicate name, or an index past the end when the rounding overshoots, throws and ends
        ' the loop, so later springs are not created.
        For i As Integer = 0 To strline - 1
            Try
                mollel.Add(values(2 * i + 2), values(2 * i + 2))
                listb.Items.Add(values(2 * i + 2))
                Dim nserie As New serie
                nserie.num = values(2 * i + 2)
                tabelle.Add(nserie.num, nserie)
            Catch ex As Exception
                Exit For
            End Try
        Next

        While objReader.Peek() <> -1
            fields = objReader.ReadLine.Split(separator.ToCharArray, StringSplitOptions.RemoveEmptyEntries)

            Try
                ' A row whose time does not parse is skipped, so time index and point index
                ' keep matching.
                timeSerie.Add(CDbl(fields(0)))
            Catch ex As Exception
                Continue While
            End Try

            ' Every spring's columns are tried on every row; a cell that fails to parse is
            ' swallowed and only that spring misses the point.
            For i As Integer = 0 To mollel.Count - 1
                Try
                    If fields.Length >= mollel.Count * 2 Then
                        ' Column 1 + 2i is displacement and 2 + 2i is force for the i-th spring.
                        ' The key is the header cell above the force column.
                        ' Both are parsed before either is added, so vX and vY stay parallel.
                        Dim dX As Double = CDbl(fields(1 + i * 2))
                        Dim dY As Double = CDbl(fields(1 + i * 2 + 1))
                        tabelle.Item(values(2 + i * 2)).vX.Add(dX)
                        tabelle.Item(values(2 + i * 2)).vY.Add(dY)
                    End If
                Catch ex As Exception

                End Try
            Next
        End While

        objReader.Close()

        Try
            Dim maxX As String = ""
            Dim maxY As String = ""
            Dim maxXreal As Double = 0
            Dim maxYreal As Double = 0

            ' With >= a tie goes to the spring visited later, so the label names the last spring
            ' reaching the maximum. With no points at all the names stay empty.
            For Each singoloSR As KeyValuePair(Of String, serie) In tabelle
                For ind As Integer = 0 To singoloSR.Value.vX.Count - 1
                    If Math.Abs(singoloSR.Value.vX.Item(ind)) >= maxXreal Then
                        maxXreal = Math.Abs(singoloSR.Value.vX.Item(ind))
                        maxX = singoloSR.Key
                    End If
                    If Math.Abs(singoloSR.Value.vY.Item(ind)) >= maxYreal Then
                        maxYreal = Math.Abs(singoloSR.Value.vY.Item(ind))
                        maxY = singoloSR.Key
                    End If
                Next
            Next
            allmaxX.Text = CStr(maxXreal)
            sprDmax.Text = maxX.Trim
            allmaxY.Text = CStr(maxYreal)
            sprFmax.Text = maxY.Trim
            ' An empty time list throws here, and the catch reports it after the maxima are
            ' already shown.
            timeMax.Text = CStr(timeSerie(timeSerie.Count - 1))

            ' In either combo mode the series count is halved, so 7 series would show 3.5.
            If comboc.Checked Or comboM.Checked Then
                totmolle.Text = CStr(tabelle.Count / 2)
            Else
                totmolle.Text = CStr(tabelle.Count)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub resizebutt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resizebutt.Click
        ' Redraws the current spring from list with recomputed bounds, which restores the axes
        ' after zooming or panning.
        If (listb.Items.Count <> 0) And (listb.SelectedIndex <> -1) Then
            zgc1.GraphPane.CurveList.Clear()
            resizeplot()
            CreateGraph(zgc1, list, "Spring " & listb.Items.Item(listb.SelectedIndex), "Disp", "Force")
        End If
    End Sub

    Private Sub exportIMG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exportIMG.Click
        Dim myPane As GraphPane = zgc1.GraphPane
        If saveimage.ShowDialog() = Windows.Forms.DialogResult.OK Then
            myPane.GetImage().Save(saveimage.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Computes axis bounds from list, always including the origin and leaving room on the negative
    ''' side. Points with X from 2 to 10 give mxX=10, miX=0 → -3, so the X axis runs from -3.6 to
    ''' 12.
    ''' </summary>
    Sub resizeplot()
        Dim mxX As Single = 0, mxY As Single = 0, miX As Single = 0, miY As Single = 0
        For ind As Integer = 0 To list.Count - 1
            mxX = Math.Max(list.Item(ind).X, mxX)
            mxY = Math.Max(list.Item(ind).Y, mxY)
            miX = Math.Min(list.Item(ind).X, miX)
            miY = Math.Min(list.Item(ind).Y, miY)
        Next

        If miX > 0 Then
            miX = 0
        End If

        If miY > 0 Then
            miY = 0
        End If

        ' The negative side is widened to at least 30% of the positive extent. A curve that is all
        ' negative keeps its own minimum and a maximum of 0.
        If Math.Abs(miX) < 0.3 * mxX Then
            miX = -0.3 * mxX
        End If
        If Math.Abs(miY) < 0.3 * mxY Then
            miY = -0.3 * mxY
        End If

        Dim myPane As GraphPane
        myPane = zgc1.GraphPane
        myPane.XAxis.Scale.Max = mxX * 1.2
        myPane.XAxis.Scale.Min = miX * 1.2
        myPane.YAxis.Scale.Max = mxY * 1.2
        myPane.YAxis.Scale.Min = miY * 1.2
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before any file is read, so CDbl parses "." decimals and numbers written to labels
        ' and exported CSV use "." without grouping, which cannot clash with the ";" separator.
        Dim myCulture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-us")
        With myCulture
            .NumberFormat.NumberDecimalSeparator = "."
            .NumberFormat.NumberGroupSeparator = ""
        End With
        Threading.Thread.CurrentThread.CurrentCulture = myCulture

        Me.Text = titolo

        ' Arguments: 0 is the file, 1 is a mode word ("combo", "combom" or "hide"), and an
        ' optional 2 replaces absolver and may set b64 or a651. With a single argument, the
        ' message is shown and the file is still loaded with default options.
        If My.Application.CommandLineArgs.Count > 0 Then
            Me.Show()
            If My.Application.CommandLineArgs.Count < 2 Then
                MsgBox("Error in command line arguments. The program will exit.")
            Else
                If My.Application.CommandLineArgs(1).ToLower.Trim = "combo" Then comboc.Checked = True
                If My.Application.CommandLineArgs(1).ToLower.Trim = "combom" Then comboM.Checked = True
                If My.Application.CommandLineArgs.Count = 3 Then
                    absolver = My.Application.CommandLineArgs(2)
                    ' Checking b64 here fires b64_CheckedChanged, which returns early while
                    ' loading is True, so the absolver just read from the argument stays in place.
                    If My.Application.CommandLineArgs(2).Trim.Contains("abq612") Then b64.Checked = True
                    If My.Application.CommandLineArgs(2).Trim = "abq651" Then a651 = True
                End If
                If My.Application.CommandLineArgs(1).ToLower.Trim = "hide" Then
                    b64.Visible = False
                    comboc.Visible = False
                End If
            End If
            fileinpg = Path.GetFullPath(My.Application.CommandLineArgs(0))
            Cursor = Cursors.WaitCursor
            If Path.GetExtension(fileinpg).ToLower = ".csv" Then
                readCSV(fileinpg)
            Else
                molleinp(fileinpg)
            End If
            Cursor = Cursors.Default
        End If

        ' An empty curve so the control shows titled blank axes before any file is loaded.
        CreateGraph(zgc1, New ZedGraph.PointPairList, "", "", "", False)
        loading = False
    End Sub

    Sub molleinp(ByVal Myfile As String)
        tabelle.Clear()
        Dim lancio As New System.Diagnostics.Process
        Dim exename As String
        ' Later checks override earlier ones, so a651 wins over b64. With comboM, the Replace
        ' turns "Filter_sp_combo_612_64.exe" into "Filter_sp_comboM_612_64.exe".
        If comboc.Checked Or comboM.Checked Then
            exename = "Filter_sp_combo.exe"
            If b64.Checked Then exename = "Filter_sp_combo_612_64.exe"
            If a651 Then exename = "651\Filter_sp_combo.exe"
        Else
            exename = "Filter_sp.exe"
            If b64.Checked Then exename = "Filter_sp_612_64.exe"
            If a651 Then exename = "651\Filter_sp.exe"
        End If

        If comboM.Checked Then exename = exename.Replace("combo", "comboM")

        lancio.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        Directory.SetCurrentDirectory(Path.GetDirectoryName(Myfile))
        ' absolver receives two quoted arguments: the helper's full path under the application
        ' folder and the job name without its extension.
        Dim args As String = " """ & My.Application.Info.DirectoryPath & "\" & exename & """ """ & Path.GetFileNameWithoutExtension(Myfile) & """"
        lancio.StartInfo.Arguments = args
        lancio.StartInfo.FileName = absolver
        lancio.StartInfo.WorkingDirectory = Path.GetDirectoryName(Myfile)

        lancio.Start()
        ' Blocks the UI until the helper ends, because the table it writes is read right after.
        lancio.WaitForExit()
        lancio.Close()
        ' Reads "<job>_SPRINGS.CSV" from the job's folder; if the helper wrote nothing, readCSV
        ' returns silently.
        readCSV(Path.GetDirectoryName(Myfile) & "\" & Path.GetFileNameWithoutExtension(Myfile) & "_SPRINGS.CSV")
    End Sub

    Private Sub extrCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles extrSV.Click
        If listb.SelectedItems.Count > 0 Then
            If fileinpg <> "" And Path.GetExtension(fileinpg).ToLower = ".inp" Then
                Dim numMolla As Integer
                ' In combo modes the first character of the name is dropped before the number is
                ' parsed, so a name such as "X15" gives 15. A name that is not numeric after that
                ' throws.
                If comboc.Checked Or comboM.Checked Then
                    numMolla = CInt(listb.SelectedItem.ToString.Substring(1, listb.SelectedItem.ToString.Length - 1))
                Else
                    numMolla = CInt(listb.SelectedItem)
                End If
                Cursor = Cursors.WaitCursor
                Dim exename As String = "SDV69.exe"
                If b64.Checked Then
                    exename = "SDV612_64.exe"
                End If
                Dim lancio As New System.Diagnostics.Process
                lancio.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                Directory.SetCurrentDirectory(Path.GetDirectoryName(fileinpg))
                ' Passes the helper path, the number typed in numVars (kept numeric by
                ' numVars_TextChanged), the job name and the spring number; the helper is expected
                ' to write "<job>_SDV_<n>.csv".
                Dim args As String = " """ & My.Application.Info.DirectoryPath & "\" & exename & """ " & numVars.Text & " """ & Path.GetFileNameWithoutExtension(fileinpg) & """ " & numMolla
                lancio.StartInfo.Arguments = args
                lancio.StartInfo.FileName = absolver
                lancio.StartInfo.WorkingDirectory = Path.GetDirectoryName(fileinpg)
                lancio.Start()
                lancio.WaitForExit()
                lancio.Close()
                Cursor = Cursors.Default
                If MessageBox.Show("CSV file created! Open it?", "Open results?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Process.Start(Path.GetDirectoryName(fileinpg) & "\" & Path.GetFileNameWithoutExtension(fileinpg) & "_SDV_" & numMolla & ".csv")
                End If
            Else
                ' For a CSV source, the points currently in list are written, which belong to the
                ' spring last drawn, not necessarily the one just selected.
                Dim curr As String = CType(listb.SelectedItem, String)
                Dim objWriter As New System.IO.StreamWriter(Path.GetDirectoryName(fileinpg) & "\" & Path.GetFileNameWithoutExtension(fileinpg) & "_spring_" & curr & ".csv", False)
                objWriter.WriteLine("U;F")
                For i As Integer = 0 To list.Count - 1
                    objWriter.WriteLine(list.Item(i).X & ";" & list.Item(i).Y)
                Next
                objWriter.Close()
                If MessageBox.Show("CSV file created! Open it?", "Open results?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Process.Start(Path.GetDirectoryName(fileinpg) & "\" & Path.GetFileNameWithoutExtension(fileinpg) & "_spring_" & curr & ".csv")
                End If
            End If
        End If
    End Sub

    Private Sub findbutt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles findbutt.Click
        ' The search runs only with at least two entries, so a list with one spring is never
        ' searched.
        If (listb.Items.Count > 1) And (sprnum.Text <> "") And (sprnum.Text <> "0") Then
            trovaMolla(sprnum.Text)
        End If
    End Sub

    ''' <summary>
    ''' An exact match is tried first, then the first entry containing the text. For "12" with
    ''' entries "112" and "12", the exact pass picks "12"; for "5", "112" and "15" give "15". The
    ''' direct handler call redraws even when the found index was already selected and no change
    ''' event fires.
    ''' </summary>
    Sub trovaMolla(ByVal codice As String)

        For i As Integer = 0 To listb.Items.Count - 1
            If listb.Items(i).ToString = codice Then
                listb.SelectedIndex = i
                listb_SelectedIndexChanged(Me, System.EventArgs.Empty)
                Exit Sub
            End If
        Next

        For i As Integer = 0 To listb.Items.Count - 1
            If listb.Items(i).ToString.Contains(codice) Then
                listb.SelectedIndex = i
                listb_SelectedIndexChanged(Me, System.EventArgs.Empty)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub sprnum_Return(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sprnum.KeyPress
        If e.KeyChar = ControlChars.Cr Then findbutt_Click(Me, System.EventArgs.Empty)
    End Sub

    Private Sub timesel_Return(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles timesel.KeyPress
        If e.KeyChar = ControlChars.Cr Then findtime_event(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Reads the whole file first, then drops up to two leading rows whose first cell is blank;
    ''' when the second is dropped, a header is generated and extraction is disabled. Unlike
    ''' readCSV, each row's point goes to the series named by that row's own cell 2 + 2i, and every
    ''' failing spring is reported in a message.
    ''' </summary>
    Sub readCSV2(ByVal filename As String)
        Dim objReader As New System.IO.StreamReader(filename)
        Dim separator As String = ";"
        Dim fields As New List(Of String())
        Dim strline As Integer

        While objReader.Peek() <> -1
            fields.Add(objReader.ReadLine.Split(separator.ToCharArray, StringSplitOptions.RemoveEmptyEntries))
        End While
        objReader.Close()
        Dim text As Boolean = False

        If Trim(fields.Item(0)(0)) = "" Then fields.RemoveAt(0)

        If Trim(fields.Item(0)(0)) = "" Then
            fields.RemoveAt(0)
            text = True
        End If

        strline = (fields.Item(0).Length - 1) / 2
        mollel.Clear()

        If text Then
            Dim insert(strline) As String
            For i As Integer = 0 To strline - 1
                insert(2 * i - 1) = i
                insert(2 * i) = i
            Next
            fields.Insert(0, insert)
            extrSV.Enabled = False
        End If

        For i As Integer = 0 To strline - 1
            Try
                mollel.Add(fields.Item(0)(2 * i + 2), fields.Item(0)(2 * i + 2))
                listb.Items.Add(fields.Item(0)(2 * i + 2))
                Dim nserie As New serie
                nserie.num = fields.Item(0)(2 * i + 2)
                tabelle.Add(nserie.num, nserie)
            Catch ex As Exception
                Exit For
            End Try
        Next
        For Each myserie As String() In fields
            For i As Integer = 0 To mollel.Count - 1
                Try
                    If myserie.Length >= mollel.Count * 2 Then
                        tabelle.Item(myserie(2 + i * 2)).vX.Add(CDbl(myserie(1 + i * 2)))
                        tabelle.Item(myserie(2 + i * 2)).vY.Add(CDbl(myserie(1 + i * 2 + 1)))
                    End If
                Catch ex As Exception
                    MsgBox("readCSV - " & ex.Message & " " & mollel.Item(i) & vbCrLf & i & " su" & vbCrLf & myserie(1 + i * 2).Length)
                End Try
            Next
        Next

        Dim maxX As Double = 0
        Dim maxY As Double = 0

        For Each singoloSR As KeyValuePair(Of String, serie) In tabelle
            For ind As Integer = 0 To singoloSR.Value.vX.Count - 1
                maxX = Math.Max(Math.Abs(singoloSR.Value.vX.Item(ind)), maxX)
                maxY = Math.Max(Math.Abs(singoloSR.Value.vY.Item(ind)), maxY)
            Next
        Next

        allmaxX.Text = CStr(maxX)
        allmaxY.Text = CStr(maxY)
    End Sub

    ''' <summary>
    ''' Turns the time marker on and redraws the current spring, so the point for the typed time is
    ''' marked.
    ''' </summary>
    Private Sub findtime_event(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        timeActive = True
        listb_SelectedIndexChanged(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Turns the marker off; the redraw then shows only the curve.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        timeActive = False
        listb_SelectedIndexChanged(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Selects the spring named by the label readCSV set to the largest absolute displacement.
    ''' </summary>
    Private Sub sprDmax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sprDmax.Click
        Dim temp As String
        temp = sprDmax.Text
        ' A label that is not a number and not an entry of the list is trimmed before lookup.
        If IsNumeric(temp) = False And Not listb.Items.Contains(temp) Then temp = temp.Trim("NV")
        trovaMolla(temp)
    End Sub

    Private Sub sprFmax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sprFmax.Click
        Dim temp As String
        temp = sprFmax.Text
        If IsNumeric(temp) = False And Not listb.Items.Contains(temp) Then temp = temp.Trim("NV")
        trovaMolla(temp)
    End Sub

    ''' <summary>
    ''' Text that is not a number, including empty text, becomes 99. Setting Text raises this event
    ''' again, and the second pass sees a number and stops.
    ''' </summary>
    Private Sub numVars_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numVars.TextChanged
        If IsNumeric(numVars.Text) = False Then numVars.Text = 99
    End Sub

    Private Sub b64_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b64.CheckedChanged
        ' Ignored during startup so a command-line absolver survives; afterwards each toggle
        ' chooses between the two fixed programs.
        If loading Then Exit Sub
        If b64.Checked Then absolver = "abq6121" Else absolver = "abq691"
    End Sub

End Class
