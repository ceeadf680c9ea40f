''' <summary>
''' Computes pi to a user-chosen number of decimals with Machin's formula, holding each
''' multi-precision number in a Decimal array whose elements are base-10^20 digits. The Start button
''' parses the digit count from ComboBox1, sizes the arrays and starts BackgroundWorker1. Main runs
''' on the worker thread and sums the two arctangent series, with ItemCalc and Calc sharing state
''' through the fields Cnst, Item, Dvs, An and ArrayLength. On completion PrintOut writes the digits
''' and the elapsed time into txtPi on the UI thread. Menu items close the form, open files beside
''' the executable, or reset the form for another run.
''' </summary>
Public Class Form1
    Dim Digit As Integer          '小数第何桁までもとめるかを入れる
    Dim ArrayLength As Integer    '配列の長さ
    ''' <summary>
    ''' Element 1 of each array holds decimals 1–20, element 2 holds decimals 21–40, and so on; the
    ''' final carry pass leaves the integer part in pi(0).
    ''' </summary>
    Dim n As Decimal = 100000000000000000000D      '１個のデータが表す基数（１０の２０乗）
    ''' <summary>
    ''' ItemCalc reads Cnst (5 or 239) and sets Item, and Calc divides An in place by Dvs.
    ''' </summary>
    Dim Cnst As Integer
    Dim Item As Integer
    Dim pi() As Decimal
    Dim An() As Decimal
    Dim Dvs As Integer
    '注意！　このプログラムを取り込む為には、ユーザーインターフェースのフォント（プロジェクト＞プロパティ＞アプリケーション）の設定で、システム文字フォントが日本語対応いわゆるマルチバイト文字フォントである事が必要です。　

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lblPrompt.Text = "小数第何桁までもとめますか？"
        ' This throws if the combo box has no items.
        ComboBox1.Text = ComboBox1.GetItemText(ComboBox1.Items(0))
    End Sub
    Dim TimerStart As Decimal
    Dim TimerStop As Decimal
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim Str As String
        Str = ComboBox1.Text
        Str = Replace(Str, "桁", "")
        ' The full-width zeros are converted by StrConv together with the other digits, so "１０万"
        ' becomes "100000". Any other text shows a message before a control is disabled.
        If InStr(Str, "万") > 0 Then Str = Replace(Str, "万", "００００")
        Str = StrConv(Str, VbStrConv.Narrow, 0)
        If Not Integer.TryParse(Str, Digit) Then
            MsgBox("桁数を数字で入力してください。")
            Exit Sub
        End If
        ComboBox1.Enabled = False
        ' Only the Again menu item re-enables this, and not while the worker is busy, as
        ' RunWorkerAsync would throw.
        Me.btnStart.Enabled = False
        ' For 1000 digits this gives CInt(51.0) = 51 elements, and PrintOut shows elements 1 to
        ' 50, which is 1000 digits.
        ArrayLength = CInt(Digit / 20 + 1)
        ' Timer counts seconds since midnight, and PrintOut takes the difference from TimerStop.
        TimerStart = CDec(DateAndTime.Timer)
        Me.BackgroundWorker1.RunWorkerAsync()
    End Sub

    '「マチンの公式」によって円周率を計算する
    Private Sub Main()
        '配列のサイズを決める
        ReDim pi(ArrayLength + 10)
        ReDim An(ArrayLength + 10)
        Dim I, J, K As Integer
        Dim Carry As Decimal
        ' A accumulates arctan(1/5), and B accumulates minus arctan(1/239).
        Dim A(ArrayLength + 10), B(ArrayLength + 10) As Decimal
        Cnst = 5
        Call ItemCalc()
        ' 1/5 is exact in base 10^20, since 10^20 / 5 leaves no remainder.
        An(1) = n / Cnst
        A(1) = An(1)
        For J = 2 To Item
            For I = 1 To ArrayLength + 1
                ' Multiplying by 2J-3 and then dividing by 25(2J-1) turns the term
                ' 1/((2J-3)·5^(2J-3)) into 1/((2J-1)·5^(2J-1)); J = 2 gives 1/(3·125).
                An(I) = An(I) * (2 * J - 3)
            Next I
            Dvs = Cnst * Cnst * (2 * J - 1)
            Call Calc()
            For I = 1 To ArrayLength + 1
                ' The series alternates in sign, so even J subtracts and odd J adds.
                If J Mod 2 = 0 Then
                    A(I) = A(I) - An(I)
                Else
                    A(I) = A(I) + An(I)
                End If
            Next I
        Next J
        Array.Clear(An, 0, An.Length)
        Cnst = 239
        Call ItemCalc()
        K = 1
        For I = 1 To ArrayLength + 1
            ' 1/239 has no finite base-10^20 expansion, so it is built by long division, with K
            ' carrying the remainder (below 239) into the next element.
            An(I) = Int(n * K / Cnst)
            K = n * K - Cnst * An(I)
            B(I) = -An(I)
        Next I
        For J = 2 To Item
            For I = 1 To ArrayLength + 1
                An(I) = An(I) * (2 * J - 3)
            Next I
            ' Dividing by 239² and then by 2J-1 in two passes keeps each divisor, and the
            ' remainder times n inside Calc, smaller than a single combined divisor 57121·(2J-1)
            ' would.
            Dvs = Cnst * Cnst
            Call Calc()
            Dvs = 2 * J - 1
            Call Calc()
            For I = 1 To ArrayLength + 1
                If J Mod 2 = 0 Then
                    B(I) = B(I) + An(I)
                Else
                    B(I) = B(I) - An(I)
                End If
            Next I
        Next J
        For I = 1 To ArrayLength
            ' Applies Machin's formula pi = 16·arctan(1/5) − 4·arctan(1/239); B already carries
            ' the minus sign.
            pi(I) = 16 * A(I) + 4 * B(I)
        Next I
        ' Works from the lowest-order element upward so that each carry or borrow reaches the next
        ' higher element; element 1 is about 3.14·10^20, so it passes 3 into pi(0).
        For I = ArrayLength + 1 To 1 Step -1
            Carry = Int(pi(I) / n)
            pi(I - 1) = pi(I - 1) + Carry
            pi(I) = pi(I) - Carry * n
            If pi(I) < 0 Then
                pi(I) = pi(I) + n
                pi(I - 1) = pi(I - 1) - 1
            End If
        Next I
        TimerStop = CDec(DateAndTime.Timer)
    End Sub

    Private Sub ItemCalc()
        Item = 1
        ' Item ends at the first term 1/((2k-1)·Cnst^(2k-1)) that falls below 10^-(Digit+10); for
        ' Digit = 10 and Cnst = 5 this is Item = 14, since 27·ln5 + ln27 ≈ 46.75 exceeds 20·ln10 ≈
        ' 46.05.
        Do While (Digit + 10) * Math.Log(10) >= Math.Log(2 * Item - 1) + (2 * Item - 1) * Math.Log(Cnst)
            Item = Item + 1
        Loop
    End Sub

    Private Sub Calc()
        Dim I As Integer
        Dim v As Decimal
        For I = 1 To ArrayLength
            ' Schoolbook long division: each element's remainder, scaled by n, is added to the
            ' next lower-order element.
            v = Int(An(I) / Dvs)
            An(I + 1) = An(I + 1) + n * (An(I) - Dvs * v)
            An(I) = v
        Next I
        An(ArrayLength + 1) = Int(An(ArrayLength + 1) / n)
    End Sub

    Private Sub PrintOut()
        Dim ElementNo As Integer         'pi配列の要素番号
        Dim GroupCount As Integer        '表示した１０桁の組の数
        Dim MoldingPi As String          'pi配列を整形する為の変数
        Dim Fst As String                'MoldingPiの最初から１０桁を取り出し
        Dim Snd As String                'MoldingPiの１１桁め以降を取り出し
        Dim Hours, Minutes, Seconds, Hundredths As Integer
        Dim ElapsedSeconds As Decimal
        ' Str puts a leading space before a positive number, so Right(…, 1) takes the single
        ' integer digit.
        txtPi.SelectedText = " PI=" & Strings.Right(Str(pi(0)), 1) & "."
        GroupCount = 0
        For ElementNo = 1 To ArrayLength - 1
            ' Padding restores the leading zeros an element loses as a number, so 123 becomes
            ' nineteen characters of zeros followed by the digits, trimmed to 20.
            MoldingPi = Strings.Right("0000000000000000000" & pi(ElementNo), 20)           '桁数をそろえる
            Fst = Mid(MoldingPi, 1, 10)                                            '10進数で最初の１０桁目まで
            Snd = Mid(MoldingPi, 11)                                               '１１桁目以降
            ' This prints five 10-digit groups (50 digits) per line, with an extra blank line
            ' every 100 groups (1000 digits); at GroupCount 0 both breaks fire.
            If GroupCount Mod 5 = 0 Then
                txtPi.SelectedText = vbCrLf
            End If
            If GroupCount Mod 100 = 0 Then
                txtPi.SelectedText = vbCrLf
            End If
            txtPi.SelectedText = " " & Fst
            GroupCount = GroupCount + 1
            If GroupCount Mod 5 = 0 Then
                txtPi.SelectedText = vbCrLf
            End If
            If GroupCount Mod 100 = 0 Then
                txtPi.SelectedText = vbCrLf
            End If
            txtPi.SelectedText = " " & Snd
            GroupCount = GroupCount + 1
        Next
        ' For example, 3725.456 s rounds to 3725.46 and prints as 1 hour, 2 minutes, 5 seconds and
        ' 46 hundredths.
        ElapsedSeconds = Int(100 * (TimerStop - TimerStart) + 0.5) / 100
        Hours = CInt(Int(ElapsedSeconds / 3600))
        Minutes = CInt(Int((ElapsedSeconds - 3600 * Hours) / 60))
        Seconds = CInt(Int(ElapsedSeconds - 3600 * Hours - 60 * Minutes))
        Hundredths = CInt(100 * (ElapsedSeconds - 3600 * Hours - 60 * Minutes - Seconds))
        txtPi.SelectedText = vbCrLf & "  (小数点以下 " & Digit & " 桁 , 計算時間 " & Hours & " 時間 " & Minutes & " 分 " & Seconds & " 秒 " & Hundredths & ")"
        Me.btnStart.Enabled = False
        Me.MenuStrip1.Focus()
    End Sub
    Public Shared Function GetAppPath() As String
        'Applicationのパスを取得
        Return System.IO.Path.GetDirectoryName( _
            System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
    ''' <summary>
    ''' Main touches only fields and no controls, so it can run on the worker thread.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Call Main()
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' RunWorkerCompleted is raised on the UI thread, so PrintOut may write to txtPi.
        Call PrintOut()
    End Sub
    'ここからメニューバー


    Private Sub CloseCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseCToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub MyMemoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyMemoToolStripMenuItem.Click
        ' Opens the file with whatever program the system associates with .txt.
        Process.Start(GetAppPath() & "\MyMemo.txt")
    End Sub

    Private Sub ReferenceRToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReferenceRToolStripMenuItem.Click
        Dim fm As New Form
        Dim wb As New WebBrowser
        wb.Parent = fm
        ' Shows the PDF beside the executable in a modal 800×600 window, which is disposed once it
        ' is closed.
        wb.Url = New Uri(GetAppPath() & "\machin_j.pdf")
        fm.Size = New Size(800, 600)
        wb.Size = New Size(fm.Width, fm.Height)
        fm.ShowDialog()
        fm.Dispose()
    End Sub

    Private Sub AgainAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgainAToolStripMenuItem.Click
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' Clearing is needed because PrintOut inserts through SelectedText at the caret rather
        ' than replacing the text.
        txtPi.Text = Nothing
        btnStart.Enabled = True
        ComboBox1.Enabled = True
    End Sub


    Private Sub ComboBox1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles ComboBox1.PreviewKeyDown
        ' Moves focus to Start so that a further Enter activates that button.
        If e.KeyCode = Keys.Enter Then
            Me.btnStart.Focus()
        End If
    End Sub
End Class
