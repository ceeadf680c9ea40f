' One form a test, shown as the program shows it. The tests stay in one class, so xunit runs
' them one after another on one UI thread.
Public Class Form1Tests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets its own form: xunit builds a new instance of this class for every test and
    ''' calls Dispose when the test ends.
    ''' </summary>
    Private ReadOnly f As Form1

    Public Sub New()
        ' RunWorkerCompleted must come back to this thread, as it does in the program.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        f = New Form1()
        ' The form is shown so that focus can move between its controls and so that it appears in
        ' Application.OpenForms, which CloseWhatOpens searches.
        f.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Puts the entry in the digit box, presses Start and pumps messages until the output contains
    ''' the timing label or 60 seconds pass. It returns the text either way, so a timeout shows up
    ''' as a failed assertion rather than a hang.
    ''' </summary>
    Private Function Compute(ByVal entry As String) As String
        f.ComboBox1.Text = entry
        f.btnStart.PerformClick()
        Dim deadline As Date = Now.AddSeconds(60)
        Do Until f.txtPi.Text.Contains("計算時間") OrElse Now > deadline
            ' The worker's completion is posted back to this thread, so without pumping messages
            ' here the result would never reach txtPi.
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return f.txtPi.Text
    End Function

    Private Shared Function Digits(ByVal text As String) As String
        ' Skips past "PI=3." (5 characters) and keeps only the digits before the first "(", which
        ' drops the spaces and line breaks. For example, " PI=3." followed by two line breaks and
        ' " 1415926535 8979..." becomes "14159265358979...".
        Dim body As String = text.Substring(text.IndexOf("PI=3.") + 5)
        Return New String(body.Substring(0, body.IndexOf("(")).Where(Function(c) Char.IsDigit(c)).ToArray())
    End Function

    <Fact>
    Public Sub StartShowsPromptAndFirstEntry()
        Assert.Equal("小数第何桁までもとめますか？", f.lblPrompt.Text)
        Assert.Equal("　　　　１００桁", f.ComboBox1.Text)
        Assert.True(f.btnStart.Enabled)
    End Sub

    <Fact>
    Public Sub ComputeHundredDigits()
        ' GetItemText gives the first list entry exactly as the combo box displays it.
        Dim text As String = Compute(f.ComboBox1.GetItemText(f.ComboBox1.Items(0)))
        Assert.StartsWith(" PI=3." & vbCrLf & vbCrLf &
            " 1415926535 8979323846 2643383279 5028841971 6939937510" & vbCrLf &
            " 5820974944 5923078164 0628620899 8628034825 3421170679" & vbCrLf &
            "  (小数点以下 100 桁 , 計算時間 ", text)
        Assert.False(f.ComboBox1.Enabled)
        Assert.False(f.btnStart.Enabled)
    End Sub

    <Fact>
    Public Sub ComputeFiveThousandDigits()
        Dim text As String = Compute("　　　５０００桁")
        Dim d As String = Digits(text)
        Assert.Equal(5000, d.Length)
        ' Index 990 holds digits 991 to 1000. The next assertion expects a blank line right after
        ' the 1000th digit.
        Assert.Equal("2164201989", d.Substring(990, 10))
        Assert.Equal("4132604721", d.Substring(4990, 10))
        Assert.Contains("2164201989" & vbCrLf & vbCrLf & " 3809525720", text)
    End Sub

    <Theory>
    <InlineData("１万桁", "10000", "5256375678")>
    <InlineData("300", "300", "0249141273")>
    Public Sub TypedCountsParse(ByVal typed As String, ByVal count As String, ByVal lastTen As String)
        ' The data covers a full-width entry with a unit and a plain half-width number.
        Dim text As String = Compute(typed)
        Assert.Contains("(小数点以下 " & count & " 桁 ,", text)
        Assert.EndsWith(lastTen, Digits(text))
    End Sub

    ' Clicks, and from a timer shows look the modal window that the click opens, then closes it.
    Private Sub CloseWhatOpens(ByVal click As Action, ByVal look As Action(Of Form))
        ' A WinForms timer ticks on this UI thread, and the modal window's own message loop keeps
        ' it ticking while click() is blocked.
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    ' Single throws unless exactly one form other than f is open,
                                    ' which fails the test.
                                    Dim shown As Form = Application.OpenForms.Cast(Of Form)().Single(Function(w) w IsNot f)
                                    look(shown)
                                    shown.Close()
                                End Sub
        closer.Start()
        Try
            ' click() returns only after the tick has closed the window. Finally stops the timer
            ' even if that fails.
            click()
        Finally
            closer.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub TextThatIsNoNumberShowsAMessageAndLeavesTheControlsEnabled()
        f.ComboBox1.Text = "たくさん"
        Dim modal As Boolean
        ' Modal is read inside the tick, before Close ends the window.
        CloseWhatOpens(AddressOf f.btnStart.PerformClick, Sub(w) modal = w.Modal)
        Assert.True(modal)
        Assert.True(f.ComboBox1.Enabled)
        Assert.True(f.btnStart.Enabled)
    End Sub

    <Fact>
    Public Sub AgainClearsAndEnables()
        f.ComboBox1.Text = "１万桁"
        ' This starts a 10000-digit run that is still going when Again is clicked.
        f.btnStart.PerformClick()
        ' Not while the worker runs: Start stays off, so it can't be started a second time, and
        ' Compute's click does nothing but wait for the 10000 digits.
        f.AgainAToolStripMenuItem.PerformClick()
        Assert.False(f.btnStart.Enabled)
        Compute("１００")
        Assert.Contains("(小数点以下 10000 桁 ,", f.txtPi.Text)
        ' Again is clicked a second time, now after the run has finished.
        f.AgainAToolStripMenuItem.PerformClick()
        Assert.Equal("", f.txtPi.Text)
        Assert.True(f.ComboBox1.Enabled)
        Assert.True(f.btnStart.Enabled)
    End Sub

    <Fact>
    Public Sub EnterInTheDigitBoxMovesToStart()
        f.ComboBox1.Focus()
        ' OnPreviewKeyDown is protected, so it is invoked by reflection to simulate Enter arriving
        ' at the combo box.
        GetType(Control).GetMethod("OnPreviewKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(f.ComboBox1, {New PreviewKeyDownEventArgs(Keys.Enter)})
        Assert.Same(f.btnStart, f.ActiveControl)
    End Sub

    <Fact>
    Public Sub CloseClosesTheForm()
        f.CloseCToolStripMenuItem.PerformClick()
        ' Closing a form shown with Show disposes it.
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub MemoStandsBesideTheProgram()
        Assert.NotEmpty(File.ReadAllText(Path.Combine(Form1.GetAppPath(), "MyMemo.txt")))
    End Sub

    <Fact>
    Public Sub ReferencesOpenAWindowWithTheDocument()
        Dim browser As Control = Nothing
        Dim modal As Boolean
        CloseWhatOpens(AddressOf f.ReferenceRToolStripMenuItem.PerformClick,
                       Sub(w)
                           ' The browser is expected to be the window's first control.
                           browser = w.Controls(0)
                           modal = w.Modal
                       End Sub)
        Assert.IsType(Of WebBrowser)(browser)
        Assert.True(modal)
        Assert.True(File.Exists(Path.Combine(Form1.GetAppPath(), "machin_j.pdf")))
    End Sub
End Class
