''' <summary>002 Favorite: the bookmark dialog (Favorite.exe, no command line).</summary>
Public Class Part002FavoriteTests
    ''' <summary>
    ''' Attaches to FormClosed so DialogResult is read only once the form has actually closed, after
    ''' whichever button set it; callers attach it before their first click so no close can be
    ''' missed.
    ''' </summary>
    Private Shared Sub LogResult(f As Form)
        AddHandler f.FormClosed, Sub() Ui.Log("RESULT " & f.DialogResult.ToString())
    End Sub

    Private Shared Sub LogColor(f As Form)
        ' The line pairs the text box contents with the panel's BackColor as eight hex digits of
        ' ARGB, so text 00C000 on an opaque panel gives "COLOR 00C000 FF00C000", the leading FF
        ' being full alpha.
        Ui.Log("COLOR " & CType(Ui.Field(f, "txt_Color"), TextBox).Text & " " & CType(Ui.Field(f, "pnl_Color"), Panel).BackColor.ToArgb().ToString("X8"))
    End Sub

    Private Shared Function Run(script As String, Optional monoOptions As String = "") As List(Of String)
        ' Each Fact passes the name of one of the Shared Subs below, prefixed with this class's
        ' name; monoOptions stays empty except where a test wants a trace.
        Return Harness.RunWith(Path.Combine(Harness.NewInstall(), "Favorite.exe"), "Part002FavoriteTests." & script, monoOptions)
    End Function

    ''' <summary>Saves with empty times, then with each missing part filled in turn.</summary>
    Public Shared Sub SaveStepByStep(f As Form)
        ' The handler goes on before the first click because only the last, successful Save closes
        ' the form.
        LogResult(f)
        ' First Save with both times empty; the test expects exactly one message here, the
        ' start-time one, so a failed Save reports a single problem and leaves the form open.
        Ui.Click(f, "btn_Save")
        Ui.SetText(f, "txt_StartTime", "2100")
        Ui.Click(f, "btn_Save")
        ' End time is filled and the weekly option chosen but no weekday ticked, which yields the
        ' third expected message rather than OK.
        Ui.SetText(f, "txt_EndTime", "2154")
        CType(Ui.Field(f, "rbo_Week"), RadioButton).Checked = True
        Ui.Click(f, "btn_Save")
        ' Ticking one weekday is the last missing part, so this Save succeeds and closes the form
        ' with OK.
        CType(Ui.Field(f, "chk_Week3"), CheckBox).Checked = True
        Ui.Click(f, "btn_Save")
    End Sub

    <Fact>
    Public Sub Save_NeedsBothTimesAndAWeekdayWhenWeeklyThenClosesWithOk()
        Dim log = Run("SaveStepByStep")
        ' Only MSG, RESULT and EXIT lines are compared, and in order, so any other logged lines
        ' are ignored but an extra or reordered message fails the test.
        Assert.Equal({"MSG 必須入力: 開始時間は必須です", "MSG 必須入力: 終了時間は必須です", "MSG 必須入力: チェックはひとつ以上必須です", "RESULT OK", "EXIT 0"},
                     log.Where(Function(l) l.StartsWith("MSG") OrElse l.StartsWith("RESULT") OrElse l.StartsWith("EXIT")))
    End Sub

    Public Shared Sub Cancel(f As Form)
        LogResult(f)
        Ui.Click(f, "btn_Cancel")
    End Sub

    <Fact>
    Public Sub Cancel_ClosesWithNo()
        ' Cancel is expected to close with DialogResult.No, not DialogResult.Cancel.
        Assert.Contains("RESULT No", Run("Cancel"))
    End Sub

    Public Shared Sub TypeColors(f As Form)
        ' One valid six-digit hex value, then one whose G is not a hex digit.
        For Each typed In {"00C000", "GG0000"}
            Ui.SetText(f, "txt_Color", typed)
            ' The colour check lives in the txt_Color_Validated handler, so it is called directly
            ' after each text change instead of waiting for a focus change.
            Ui.Invoke(f, "txt_Color_Validated", f, EventArgs.Empty)
            LogColor(f)
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub Color_TypedValueColoursThePanelAndABadOneFallsBackToFF0000()
        Dim log = Run("TypeColors")
        ' Worked through: 00C000 colours the panel FF00C000; GG0000 raises the error, resets the
        ' text to FF0000 but leaves the panel at the previous FF00C000.
        Assert.Equal({"COLOR 00C000 FF00C000", "MSG エラー: 色指定が正しくありません", "COLOR FF0000 FF00C000"},
                     log.Where(Function(l) l.StartsWith("COLOR") OrElse l.StartsWith("MSG")))
    End Sub

    ''' <summary>Clicks the colour button and chooses orange in the colour dialog.</summary>
    Public Shared Sub PickColor(f As Form)
        ' This script also runs for the ColorDialog's own window, a DialogForm; that branch sets
        ' the colour on the owning ColorDialog and presses its OK button, then returns.
        If f.GetType().Name = "DialogForm" Then
            Dim dialog = CType(Ui.Field(f, "owner"), ColorDialog)
            dialog.Color = Drawing.Color.FromArgb(255, 128, 0)
            CType(Ui.Field(dialog, "okButton"), Button).PerformClick()
            Return
        End If
        ' By the time LogColor runs, the dialog opened by this click has closed with orange
        ' chosen.
        Ui.Click(f, "btn_Color")
        LogColor(f)
        f.Close()
    End Sub

    <Fact>
    Public Sub ColorButton_WritesTheChosenColourAsRRGGBB()
        ' RGB 255,128,0 becomes FF 80 00, so the text reads FF8000 and the opaque panel FFFF8000.
        Assert.Contains("COLOR FF8000 FFFF8000", Run("PickColor"))
    End Sub

    Public Shared Sub ClearMemo(f As Form)
        Dim memo = CType(Ui.Field(f, "txt_Memo"), TextBox)
        memo.Text = "一行目" & vbCrLf & "二行目"
        ' Only the first three characters are selected, so the test shows Clear empties the whole
        ' memo and not just the selection.
        memo.Select(0, 3)
        Ui.Click(f, "btn_Clear")
        ' The brackets make an empty text visible as "MEMO []".
        Ui.Log("MEMO [" & memo.Text & "]")
        f.Close()
    End Sub

    <Fact>
    Public Sub Clear_EmptiesTheWholeMemo()
        Assert.Contains("MEMO []", Run("ClearMemo"))
    End Sub

    Public Shared Sub SearchSelection(f As Form)
        Dim memo = CType(Ui.Field(f, "txt_Memo"), TextBox)
        memo.Text = "明日の天気 & 予報" & vbCrLf & "メモ"
        ' Select(3, 6) on "明日の天気 & 予報" takes characters 3 to 8, "天気 & 予", which contains a space
        ' and an ampersand that must be escaped in the query.
        memo.Select(3, 6)
        Ui.Click(f, "btn_Google")
    End Sub

    <Fact>
    Public Sub Google_SearchesTheSelectedMemoText()
        ' Mono's shell cannot open a URL here; the trace shows the call and its argument.
        Dim log = Run("SearchSelection", "--trace=M:System.Diagnostics.Process:Start")
        ' The escaped selection followed directly by "]" shows the query ends exactly where the
        ' selection does, with nothing appended.
        Assert.Contains(log, Function(l) l.Contains("Process:Start (string,string)") AndAlso
            l.Contains("http://www.google.com/search?&hl=ja&q=" & Uri.EscapeDataString("天気 & 予") & "]"))
    End Sub
End Class
