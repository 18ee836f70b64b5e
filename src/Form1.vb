''' <summary>
''' Reads the digits in RichTextBox1 as two-digit numbers, groups them into draws of NumericUpDown1
''' numbers each, and shows the draws as an HTML table in WebBrowser1. UpdateHTML runs on every text
''' edit and when Button1 is clicked. It rewrites the text box in grouped form and raises the
''' NumericUpDown3 upper bound to fit the largest number. It then splits the NumericUpDown2 to
''' NumericUpDown3 span into low, middle and high thirds and builds one row per draw from per-third
''' counts, even/odd letters and fifteen columns chosen through the NumberToVtrac table filled at
''' load. The two range spinners keep the upper value at least 2 above the lower one, and menu items
''' load and save the text as plain text.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Maps every two-digit value 0 to 99 to a column index 0 to 14 in the vtrac cells of
    ''' UpdateHTML. Each entry depends only on the tens and units digits taken mod 5, and swapping
    ''' those digits gives the same index. For example, 23, 32, 73 and 28 all map to 10, the column
    ''' headed v34.
    ''' </summary>
    Dim NumberToVtrac(0 To 99) As Integer

    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripMenuItem.Click


        OpenFileDialog1.Filter = "Text Files (*.txt)|*.txt"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Multiselect = False
        ' A failed read only shows a message box and leaves the current text unchanged; a
        ' successful load replaces the text and so raises TextChanged, which re-renders the table.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                RichTextBox1.LoadFile(OpenFileDialog1.FileName, RichTextBoxStreamType.PlainText)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try

        End If
    End Sub


    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click

        SaveFileDialog1.Filter = "Text Files (*.txt)|*.txt"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.FileName = ""
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                ' The text is written in grouped form, with a space after each pair and a line
                ' break after each draw, because UpdateHTML has already rewritten it.
                RichTextBox1.SaveFile(SaveFileDialog1.FileName, RichTextBoxStreamType.PlainText)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' The spinner handlers only adjust each other, so this button is the way to redraw after
    ''' changing the draw size or range without editing the text.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        UpdateHTML()
    End Sub
    ''' <summary>
    ''' Floor quotient that returns 0 instead of failing when n is 0; for example, a = -7 and n = 2
    ''' gives Int(-3.5) = -4.
    ''' </summary>
    Function ModulusInteger(ByVal a As Double, ByVal n As Double) As Long
        If n = 0 Then
            ModulusInteger = 0
        Else
            ModulusInteger = Int(a / n)
        End If
    End Function
    ''' <summary>
    ''' Floored remainder that takes the sign of n and returns 0 when n is 0; for example, a = -7
    ''' and n = 2 gives -7 - 2 * -4 = 1, and a = 7 and n = 2 gives 1.
    ''' </summary>
    Function ModulusRemainder(ByVal a As Double, ByVal n As Double) As Long
        If n = 0 Then
            ModulusRemainder = 0
        Else
            ModulusRemainder = a - n * Int(a / n)
        End If
    End Function


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Loads an empty page so the browser has a body for UpdateHTML to replace.
        WebBrowser1.Navigate("about:blank")
        NumberToVtrac(0) = 0
        NumberToVtrac(1) = 1
        NumberToVtrac(2) = 2
        NumberToVtrac(3) = 3
        NumberToVtrac(4) = 4
        NumberToVtrac(5) = 0
        NumberToVtrac(6) = 1
        NumberToVtrac(7) = 2
        NumberToVtrac(8) = 3
        NumberToVtrac(9) = 4
        NumberToVtrac(10) = 1
        NumberToVtrac(11) = 5
        NumberToVtrac(12) = 6
        NumberToVtrac(13) = 7
        NumberToVtrac(14) = 8
        NumberToVtrac(15) = 1
        NumberToVtrac(16) = 5
        NumberToVtrac(17) = 6
        NumberToVtrac(18) = 7
        NumberToVtrac(19) = 8
        NumberToVtrac(20) = 2
        NumberToVtrac(21) = 6
        NumberToVtrac(22) = 9
        NumberToVtrac(23) = 10
        NumberToVtrac(24) = 11
        NumberToVtrac(25) = 2
        NumberToVtrac(26) = 6
        NumberToVtrac(27) = 9
        NumberToVtrac(28) = 10
        NumberToVtrac(29) = 11
        NumberToVtrac(30) = 3
        NumberToVtrac(31) = 7
        NumberToVtrac(32) = 10
        NumberToVtrac(33) = 12
        NumberToVtrac(34) = 13
        NumberToVtrac(35) = 3
        NumberToVtrac(36) = 7
        NumberToVtrac(37) = 10
        NumberToVtrac(38) = 12
        NumberToVtrac(39) = 13
        NumberToVtrac(40) = 4
        NumberToVtrac(41) = 8
        NumberToVtrac(42) = 11
        NumberToVtrac(43) = 13
        NumberToVtrac(44) = 14
        NumberToVtrac(45) = 4
        NumberToVtrac(46) = 8
        NumberToVtrac(47) = 11
        NumberToVtrac(48) = 13
        NumberToVtrac(49) = 14
        ' Entries 50 to 99 repeat entries 0 to 49, so only the digits taken mod 5 decide the
        ' column.
        NumberToVtrac(50) = 0
        NumberToVtrac(51) = 1
        NumberToVtrac(52) = 2
        NumberToVtrac(53) = 3
        NumberToVtrac(54) = 4
        NumberToVtrac(55) = 0
        NumberToVtrac(56) = 1
        NumberToVtrac(57) = 2
        NumberToVtrac(58) = 3
        NumberToVtrac(59) = 4
        NumberToVtrac(60) = 1
        NumberToVtrac(61) = 5
        NumberToVtrac(62) = 6
        NumberToVtrac(63) = 7
        NumberToVtrac(64) = 8
        NumberToVtrac(65) = 1
        NumberToVtrac(66) = 5
        NumberToVtrac(67) = 6
        NumberToVtrac(68) = 7
        NumberToVtrac(69) = 8
        NumberToVtrac(70) = 2
        NumberToVtrac(71) = 6
        NumberToVtrac(72) = 9
        NumberToVtrac(73) = 10
        NumberToVtrac(74) = 11
        NumberToVtrac(75) = 2
        NumberToVtrac(76) = 6
        NumberToVtrac(77) = 9
        NumberToVtrac(78) = 10
        NumberToVtrac(79) = 11
        NumberToVtrac(80) = 3
        NumberToVtrac(81) = 7
        NumberToVtrac(82) = 10
        NumberToVtrac(83) = 12
        NumberToVtrac(84) = 13
        NumberToVtrac(85) = 3
        NumberToVtrac(86) = 7
        NumberToVtrac(87) = 10
        NumberToVtrac(88) = 12
        NumberToVtrac(89) = 13
        NumberToVtrac(90) = 4
        NumberToVtrac(91) = 8
        NumberToVtrac(92) = 11
        NumberToVtrac(93) = 13
        NumberToVtrac(94) = 14
        NumberToVtrac(95) = 4
        NumberToVtrac(96) = 8
        NumberToVtrac(97) = 11
        NumberToVtrac(98) = 13
        NumberToVtrac(99) = 14

    End Sub

    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Each control's size follows the form's size one for one, so making the form 50 pixels
        ' taller makes both controls 50 pixels taller.
        RichTextBox1.Height = Me.Height - 198
        WebBrowser1.Height = Me.Height - 70
        WebBrowser1.Width = Me.Width - 271
    End Sub


    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        ' Keeps the upper bound at least 2 above the lower bound. This NumericUpDown3 change
        ' raises its own ValueChanged handler, but that check already holds, so the two handlers
        ' do not bounce.
        If NumericUpDown3.Value < (NumericUpDown2.Value + 2) Then
            NumericUpDown3.Value = NumericUpDown2.Value + 2
        End If
    End Sub

    Private Sub NumericUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown3.ValueChanged
        ' The mirror rule: lowering the upper bound pushes the lower bound down so that the gap
        ' stays at least 2.
        If NumericUpDown2.Value > (NumericUpDown3.Value - 2) Then
            NumericUpDown2.Value = NumericUpDown3.Value - 2
        End If
    End Sub


    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        UpdateHTML()
    End Sub
    Private Sub UpdateHTML()
        Dim digitCount As Integer = 0
        Dim middleBall(0 To 1) As Integer
        Dim lowBall(0 To 1) As Integer
        Dim highBall(0 To 1) As Integer
        Dim d As Double
        Dim v As Double
        Dim labelstring As String
        Dim groupedText As String = ""
        Dim convertedtext As String = ""
        Dim drawNumbers As String = ""
        Dim lowCount As String = "0"
        Dim lowParity As String = ""
        Dim middleCount As String = "0"
        Dim middleParity As String = ""
        Dim highCount As String = "0"
        Dim highParity As String = ""
        Dim vtrac(0 To 14) As String
        labelstring = ""
        For i = 1 To RichTextBox1.TextLength
            ' Only ASCII digits count, so any separators or line breaks in the text are dropped;
            ' for example, "05,12;33" gives convertedtext "051233".
            If Asc(Mid(RichTextBox1.Text, i, 1)) >= Asc("0") And Asc(Mid(RichTextBox1.Text, i, 1)) <= Asc("9") Then
                digitCount = digitCount + 1
                groupedText = groupedText & Mid(RichTextBox1.Text, i, 1)
                convertedtext = convertedtext & Mid(RichTextBox1.Text, i, 1)
                ' A space follows every second digit and a line break follows every 2 *
                ' NumericUpDown1 digits. With a draw size of 3, "051233" becomes "05 12 33 "
                ' followed by a line break.
                If ModulusRemainder(digitCount, 2) = 0 Then
                    groupedText = groupedText & " "
                End If
                If ModulusRemainder(digitCount, 2 * NumericUpDown1.Value) = 0 Then
                    groupedText = groupedText & vbCrLf
                End If


            End If
        Next
        For i = 0 To 14
            vtrac(i) = "."
        Next
        ' An unfinished last draw stops here, so the text keeps what was typed and the browser
        ' keeps its previous table. Empty text passes this check and renders a header-only table.
        If ModulusRemainder(Len(convertedtext), 2 * NumericUpDown1.Value) <> 0 Then
            Exit Sub
        End If
        For i = 1 To Len(convertedtext) Step 2
            ' The upper bound is only ever raised to fit the largest number seen, never lowered.
            If NumericUpDown3.Value < Val(Mid(convertedtext, i, 2)) Then
                NumericUpDown3.Value = Val(Mid(convertedtext, i, 2))
            End If
        Next

        ' Setting Text raises TextChanged when the grouped text differs, so UpdateHTML runs again
        ' on the grouped form. That second run yields the same grouping. Moving the caret to the
        ' end lets typing continue after the last number.
        RichTextBox1.Text = groupedText
        RichTextBox1.SelectionStart = Len(groupedText)
        ' d and v mark one third and two thirds of the span. With a range of 1 to 39, d = 13.667
        ' and v = 26.333, which gives low 1-13, middle 14-26 and high 27-39.
        d = NumericUpDown2.Value + 1 / 3 * (NumericUpDown3.Value - NumericUpDown2.Value)
        v = NumericUpDown2.Value + 2 / 3 * (NumericUpDown3.Value - NumericUpDown2.Value)
        lowBall(0) = NumericUpDown2.Value
        ' A whole-number d belongs to the middle third, because the test below is "< d", so the
        ' low label must end one below it. For a range of 1 to 40, d = 14 and low is 1-13.
        If Int(d) = d Then
            lowBall(1) = Int(d - 1)
        Else
            lowBall(1) = Int(d)
        End If
        middleBall(0) = lowBall(1) + 1
        middleBall(1) = Int(v)
        highBall(0) = middleBall(1) + 1
        highBall(1) = NumericUpDown3.Value
        Dim tablecode As String = "<table style=""width:100%; font-family:Verdana; font-size:10pt; text-align:center;"">" & _
        "<tr>" & _
            "<td>" & _
                "Draw" & _
            "</td>" & _
             "<td>" & _
                "Code<br/>Range&nbsp;L(" & lowBall(0).ToString & "-" & lowBall(1).ToString & ")&nbsp;M(" & middleBall(0).ToString & "-" & middleBall(1).ToString & ")&nbsp;H(" & highBall(0).ToString & "-" & highBall(1).ToString & ")" & _
            "</td>" & _
            "<td>" & _
                "v11" & _
            "</td>" & _
            "<td>" & _
                 "v12" & _
            "</td>" & _
            "<td>" & _
                "v13" & _
            "</td>" & _
            "<td>" & _
                "v14" & _
            "</td>" & _
            "<td>" & _
                "v15" & _
            "</td>" & _
            "<td>" & _
                "v22" & _
            "</td>" & _
           "<td>" & _
                "v23" & _
            "</td>" & _
            "<td>" & _
                "v24" & _
            "</td>" & _
            "<td>" & _
                "v25" & _
            "</td>" & _
           "<td>" & _
                "v33" & _
            "</td>" & _
            "<td>" & _
                "v34" & _
            "</td>" & _
            "<td>" & _
                "v35" & _
            "</td>" & _
           "<td>" & _
                "v44" & _
            "</td>" & _
            "<td>" & _
                "v45" & _
            "</td>" & _
            "<td>" & _
                "v55" & _
            "</td>" & _
        "</tr>"
        labelstring = tablecode
        ' Each pass takes the i-th pair from convertedtext. The length check above guarantees that
        ' the pairs fill whole draws, so every number ends up in some row.
        For i = 1 To Int(Len(convertedtext) / 2)
            drawNumbers = drawNumbers & Mid(convertedtext, 2 * i - 1, 2) & " "
            ' A number below d is low, a number from d through v is middle, and anything above v
            ' is high. Its parity adds an "e" or "o" letter to that third's string.
            If Val(Mid(convertedtext, 2 * i - 1, 2)) < d Then
                lowCount = (Val(lowCount) + 1).ToString
                If ModulusRemainder(Val(Mid(convertedtext, 2 * i - 1, 2)), 2) = 0 Then
                    lowParity = lowParity & "e"
                Else
                    lowParity = lowParity & "o"
                End If
            ElseIf Val(Mid(convertedtext, 2 * i - 1, 2)) >= d And Val(Mid(convertedtext, 2 * i - 1, 2)) <= v Then
                middleCount = (Val(middleCount) + 1).ToString
                If ModulusRemainder(Val(Mid(convertedtext, 2 * i - 1, 2)), 2) = 0 Then
                    middleParity = middleParity & "e"
                Else
                    middleParity = middleParity & "o"
                End If
            Else
                highCount = (Val(highCount) + 1).ToString
                If ModulusRemainder(Val(Mid(convertedtext, 2 * i - 1, 2)), 2) = 0 Then
                    highParity = highParity & "e"
                Else
                    highParity = highParity & "o"
                End If
            End If
            ' The "." placeholder marks an empty cell. The first number in a cell replaces it, and
            ' later numbers in the same draw are appended after a space.
            If vtrac(NumberToVtrac(Val(Mid(convertedtext, 2 * i - 1, 2)))) <> "." Then
                vtrac(NumberToVtrac(Val(Mid(convertedtext, 2 * i - 1, 2)))) = vtrac(NumberToVtrac(Val(Mid(convertedtext, 2 * i - 1, 2)))) & Mid(convertedtext, 2 * i - 1, 2) & " "
            Else
                vtrac(NumberToVtrac(Val(Mid(convertedtext, 2 * i - 1, 2)))) = Mid(convertedtext, 2 * i - 1, 2) & " "
            End If
            ' After every NumericUpDown1 numbers, one row is written and all per-draw state is
            ' reset. The code cell reads like "2eo 1o 0", meaning two low numbers (even, odd), one
            ' odd middle number and no high numbers.
            If ModulusRemainder(i, NumericUpDown1.Value) = 0 Then
                labelstring = labelstring & "<tr>"
                labelstring = labelstring & "<td>" & drawNumbers & "</td>"
                labelstring = labelstring & "<td>" & lowCount & lowParity & "&nbsp;" & middleCount & middleParity & "&nbsp;" & highCount & highParity & "</td>"
                For y = 0 To 14
                    labelstring = labelstring & "<td>" & vtrac(y) & "</td>"
                    vtrac(y) = "."
                Next
                labelstring = labelstring & "</tr>"
                drawNumbers = ""
                lowCount = "0"
                lowParity = ""
                middleCount = "0"
                middleParity = ""
                highCount = "0"
                highParity = ""
            End If
        Next
        labelstring = labelstring & "</table>"

        ' The whole table is rebuilt on each call and replaces the page body.
        WebBrowser1.Document.Body.InnerHtml = labelstring
    End Sub

End Class
