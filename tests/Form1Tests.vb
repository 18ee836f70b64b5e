''' <summary>
''' Drives Form1 as a user does (the box, the button, the spinners, the window's size) and reads
''' what the user sees. The page's Body comes from the stand-in engine in stubs/mono-webkit.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh form from its own constructor, and Dispose closes it afterwards, so
    ''' no box text, spinner value or page carries over between tests.
    ''' </summary>
    Private ReadOnly form As ProjectVtrac.Form1

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
    End Sub

    Public Sub New()
        form = New ProjectVtrac.Form1()
        form.Show()
        ' Lets the messages that showing the form queued run, so each test starts from a settled
        ' window.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Find(Of T As Control)(ByVal name As String) As T
        ' Searches only the form's direct children by name; a control nested inside another
        ' container would come back as Nothing.
        Return CType(form.Controls(name), T)
    End Function

    Private ReadOnly Property Box As RichTextBox
        Get
            Return Find(Of RichTextBox)("RichTextBox1")
        End Get
    End Property

    Private ReadOnly Property Page As String
        Get
            Return Find(Of WebBrowser)("WebBrowser1").Document.Body.InnerHtml
        End Get
    End Property

    Private Function Spinner(ByVal number As Integer) As NumericUpDown
        Return Find(Of NumericUpDown)("NumericUpDown" & number)
    End Function

    <Fact>
    Public Sub Start_ShowsTitleMenuAndDefaults()
        Assert.Equal("Vtrac to HTML Converter", form.Text)
        Dim file As ToolStripMenuItem = CType(form.MainMenuStrip.Items(0), ToolStripMenuItem)
        Assert.Equal("File", file.Text)
        Assert.Equal({"Load", "Save"}, file.DropDownItems.Cast(Of ToolStripItem).Select(Function(item) item.Text).ToArray())
        Assert.Equal("Update Vtrac HTML Layout", Find(Of Button)("Button1").Text)
        ' NumericUpDown values are Decimal, hence the D suffixes for the defaults 5, 1 and 3.
        Assert.Equal({5D, 1D, 3D}, {Spinner(1).Value, Spinner(2).Value, Spinner(3).Value})
        Assert.Equal("", Box.Text)
    End Sub

    <Fact>
    Public Sub EnteringDraws_RegroupsRaisesHighAndRendersTable()
        Box.Text = "01 02 03 04 05 06 07 08 09 10"

        ' Ten draws regroup into two lines of five numbers, each with a trailing space, and the
        ' last newline leaves an empty third line.
        Assert.Equal({"01 02 03 04 05 ", "06 07 08 09 10 ", ""}, Box.Lines)
        ' The highest number drawn, 10, raises the high spinner from 3 to 10, which gives the
        ' ranges 1-3, 4-7 and 8-10.
        Assert.Equal(10D, Spinner(3).Value)
        Assert.Contains("Range&nbsp;L(1-3)&nbsp;M(4-7)&nbsp;H(8-10)", Page)
        Assert.Contains("<tr><td>01 02 03 04 05 </td><td>3oeo&nbsp;2eo&nbsp;0</td><td>05 </td><td>01 </td><td>02 </td><td>03 </td><td>04 </td>" & Dots(10) & "</tr>", Page)
        Assert.Contains("<tr><td>06 07 08 09 10 </td><td>0&nbsp;2eo&nbsp;3eoe</td><td>.</td><td>06 10 </td><td>07 </td><td>08 </td><td>09 </td>" & Dots(10) & "</tr></table>", Page)
    End Sub

    <Fact>
    Public Sub PartialDraw_LeavesBoxAndPageAsTheyWere()
        Box.Text = "0102030405"
        Dim before As String = Page

        ' Six numbers don't fill whole groups of five, so the form must keep both the typed text
        ' and the earlier page.
        Box.Text = "01 02 03 04 05 06"

        Assert.Equal("01 02 03 04 05 06", Box.Text)
        Assert.Equal(before, Page)
    End Sub

    <Fact>
    Public Sub UpdateButton_FollowsNewPickSizeAndRange()
        Box.Text = "01 02 03 04 05 06 07 08 09 10"
        Spinner(1).Value = 2
        Spinner(3).Value = 49

        Find(Of Button)("Button1").PerformClick()

        ' With a pick size of 2, the ten numbers make five lines of two, plus the empty trailing
        ' line.
        Assert.Equal(6, Box.Lines.Length)
        Assert.Equal("01 02 ", Box.Lines(0))
        Assert.Contains("Range&nbsp;L(1-16)&nbsp;M(17-33)&nbsp;H(34-49)", Page)
        ' One header row plus one row for each of the five draws.
        Assert.Equal(1 + 5, Regex.Matches(Page, "<tr>").Count)
        Assert.Contains("<tr><td>01 02 </td><td>2oe&nbsp;0&nbsp;0</td>", Page)
    End Sub

    <Fact>
    Public Sub LowAndHighSpinners_KeepTwoApart()
        Spinner(2).Value = 10
        ' Raising the low spinner to 10 pushes the high one to 12. Lowering the high one to 5 then
        ' pulls the low one to 3.
        Assert.Equal(12D, Spinner(3).Value)

        Spinner(3).Value = 5
        Assert.Equal(3D, Spinner(2).Value)
    End Sub

    <Fact>
    Public Sub Resize_BoxAndPageFollowTheForm()
        form.Size = New Size(900, 700)

        ' The box and the browser keep fixed margins from the form's edges, so their sizes are the
        ' form size minus constants.
        Assert.Equal(700 - 198, Box.Height)
        Assert.Equal(New Size(900 - 271, 700 - 70), Find(Of WebBrowser)("WebBrowser1").Size)
    End Sub

    <Fact>
    Public Sub Modulus_FloorsNegativesAndReturnsZeroForZeroDivisor()
        ' Floored division: -1 = 5 × (-1) + 4. A zero divisor gives 0 for both results instead of
        ' throwing.
        Assert.Equal(4L, form.ModulusRemainder(-1, 5))
        Assert.Equal(-1L, form.ModulusInteger(-1, 5))
        Assert.Equal(0L, form.ModulusRemainder(7, 0))
        Assert.Equal(0L, form.ModulusInteger(7, 0))
    End Sub

    <Fact>
    Public Sub VtracColumns_PairDigitSwapsAndRepeatEveryFifty()
        Box.Text = "23 32 73 11 49"

        ' v34 holds 23, its swap 32 and 73 (23 + 50); v22 holds 11 and v55 holds 49.
        Assert.Contains("</td>" & Dots(5) & "<td>11 </td>" & Dots(4) & "<td>23 32 73 </td>" & Dots(3) & "<td>49 </td></tr>", Page)
    End Sub

    <Fact>
    Public Sub FileMenu_LoadRendersDrawsAndSaveWritesTheBox()
        Dim file As ToolStripMenuItem = CType(form.MainMenuStrip.Items(0), ToolStripMenuItem)
        Dim draws As String = IO.Path.Combine(IO.Path.GetTempPath(), "vtrac-draws.txt")
        IO.File.WriteAllText(draws, "0102030405" & vbLf)

        ' Answers are queued before the click, because PerformClick blocks while the modal dialog
        ' runs its own message loop.
        AnswerDialogs(FileName(draws))
        file.DropDownItems(0).PerformClick()

        Assert.Equal("01 02 03 04 05 ", Box.Lines(0))
        Assert.Contains("<tr><td>01 02 03 04 05 </td>", Page)

        Dim saved As String = IO.Path.Combine(IO.Path.GetTempPath(), "vtrac-saved.txt")
        ' Deleting any earlier file means the assertion can only see what this save wrote.
        IO.File.Delete(saved)
        AnswerDialogs(FileName(saved))
        file.DropDownItems(1).PerformClick()

        ' Carriage returns are stripped so the comparison ignores line-ending style.
        Assert.Equal(Box.Text.Replace(vbCr, ""), IO.File.ReadAllText(saved).Replace(vbCr, ""))

        ' A save that fails says so.
        Dim message As Form = Nothing
        ' Two answers: the file name to the save dialog, then closing whatever message form the
        ' failed save opens.
        AnswerDialogs(FileName("/proc/vtrac-saved.txt"),
                      Sub(box)
                          message = box
                          box.Close()
                      End Sub)
        file.DropDownItems(1).PerformClick()

        Assert.NotNull(message)
    End Sub

    ''' <summary>Answers the dialogs that open next, in turn, one answer to each.</summary>
    Private Shared Sub AnswerDialogs(ByVal ParamArray answers As Action(Of Form)())
        Dim answered As New List(Of Form)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                ' The timer ticks on the UI thread inside the modal loop. It picks the newest
                ' modal form not yet answered, so one dialog never gets two answers.
                Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(open) open.Modal AndAlso Not answered.Contains(open))
                If dialog Is Nothing Then Return
                answered.Add(dialog)
                ' The timer stops before the last answer runs, so no further tick can fire while
                ' that answer's click opens or closes dialogs.
                If answered.Count = answers.Length Then timer.Dispose()
                answers(answered.Count - 1)(dialog)
            End Sub
        timer.Start()
    End Sub

    ''' <summary>Types the file name into a file dialog and presses its accept button.</summary>
    Private Shared Function FileName(ByVal name As String) As Action(Of Form)
        Return Sub(dialog)
                   ' The file name box is taken to be the dialog's first editable drop-down combo.
                   AllControls(dialog).OfType(Of ComboBox).First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = name
                   dialog.AcceptButton.PerformClick()
               End Sub
    End Function

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        ' Depth-first: each child comes before its own descendants.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(child) {child}.Concat(AllControls(child)))
    End Function

    Private Shared Function Dots(ByVal count As Integer) As String
        Return String.Concat(Enumerable.Repeat("<td>.</td>", count))
    End Function
End Class
