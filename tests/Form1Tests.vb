'フォームを同時に作るとMonoのWindows Formsが落ちるので、テストを順番に実行
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 through its buttons, the same way the program is used, and checks the files it
''' writes into data\.
''' </summary>
Public Class Form1Tests

    'ビルドで chasen\chasen.exe（スタブ）と data\ が置かれるフォルダ
    Dim mypath As String = AppDomain.CurrentDomain.BaseDirectory

    '空の data\ にファイルを置き、プログラムと同じように Form1 を表示
    Private Function Start(ByVal ParamArray prFiles() As String) As Form1
        ' Deletes data\ with its contents, so each test sees only the files passed in.
        If Directory.Exists(Path.Combine(mypath, "data")) Then Directory.Delete(Path.Combine(mypath, "data"), True)
        Directory.CreateDirectory(Path.Combine(mypath, "data"))
        ' prFiles alternates file name and content, so they are taken in pairs.
        For prI As Integer = 0 To prFiles.Length - 1 Step 2
            File.WriteAllText(Path.Combine(mypath, "data", prFiles(prI)), prFiles(prI + 1))
        Next
        ' The forms build their paths from the current directory, so it must point to the build
        ' folder.
        Directory.SetCurrentDirectory(mypath)
        Dim prForm As New Form1()
        prForm.Show()
        Return prForm
    End Function

    'MsgBox が開いたら prAnswer（"Yes" か "No"）のボタンを押してから、ボタンをクリック
    Private Sub ClickAndAnswer(ByVal prForm As Form1, ByVal prButton As String, ByVal prAnswer As String)
        ' The MsgBox is modal, so PerformClick does not return while it is open. Timer ticks still
        ' run in the box's message loop, and that is where the answer is clicked.
        Dim prTimer As New Timer()
        prTimer.Interval = 100
        AddHandler prTimer.Tick,
            Sub()
                For Each prBox As Form In Application.OpenForms
                    ' The box is found by its type name. The timer is stopped first so the answer
                    ' is pressed only once.
                    If prBox.GetType().Name = "MessageBoxForm" Then
                        prTimer.Stop()
                        For Each prControl As Control In prBox.Controls
                            If prControl.Text = prAnswer Then CType(prControl, Button).PerformClick()
                        Next
                        Exit For
                    End If
                Next
            End Sub
        prTimer.Start()
        CType(prForm.Controls(prButton), Button).PerformClick()
        prTimer.Dispose()
    End Sub

    Private Function ReadData(ByVal prName As String) As String()
        Return File.ReadAllLines(Path.Combine(mypath, "data", prName))
    End Function

    <Fact>
    Public Sub DataSetCleansSentences()
        ' Expected cleaning: a half-width comma becomes "，", and quotes and half- and full-width
        ' spaces are removed.
        Using prForm As Form1 = Start("data.txt", "今日は、晴れ, です。" + vbCrLf + "彼は""本""を　読む 。" + vbCrLf)
            CType(prForm.Controls("Button2"), Button).PerformClick()
            Assert.Equal({"今日は、晴れ，です。", "彼は本を読む。"}, ReadData("data1.txt"))
            Assert.True(prForm.Controls("Label1").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub MapCreationWritesEverySentenceOnce()
        Dim prData() As String = {"今日は天気がとても良い。", "明日は雨が降るそうだ。", "週末は晴れて暖かくなる。", "この本はとても面白い。",
                                 "図書館で新しい本を借りた。", "彼は毎晩小説を読んでいる。", "今日は天気がとても良い。", "この本はとても面白い。"}
        ' Index 0 is a blank so that a sentence number indexes its white/black code directly.
        Dim prIdata() As String = {"", "0", "0", "0", "1", "1", "1", "0", "0"}
        '前のマップ（逆順の文、すべて黒）の文、単語、白黒は残らない
        Using prForm As Form1 = Start("data1.txt", String.Join(vbCrLf, prData.Reverse()) + vbCrLf, "idata.txt", String.Join(vbCrLf, Enumerable.Repeat("1", prData.Length)) + vbCrLf)
            '同じ文は同じノードに入る（7は1と同じ白、8は4と混ざって9）
            '小: 開根数は Sqrt(8 * 2.5) = 4.47 → 4
            CType(prForm.Controls("TrackBar1"), TrackBar).Value = 0
            ClickAndAnswer(prForm, "Button3", "Yes")
            File.WriteAllText(Path.Combine(mypath, "data", "data1.txt"), String.Join(vbCrLf, prData) + vbCrLf)
            File.WriteAllText(Path.Combine(mypath, "data", "idata.txt"), String.Join(vbCrLf, prIdata.Skip(1)) + vbCrLf)
            ClickAndAnswer(prForm, "Button3", "Yes")
            Assert.True(prForm.Controls("Label2").Visible)
            Assert.Equal("4", ReadData("zdata.txt")(0).Trim())

            Dim prXbun() As String = ReadData("xbun.txt")
            Dim prCdata() As String = ReadData("cdata.txt")
            Dim prSeen As New List(Of String)
            ' The side is 4, so there are 4×4 = 16 lines.
            Assert.Equal(16, prXbun.Length)
            Assert.Equal(16, prCdata.Length)
            For prI As Integer = 0 To prXbun.Length - 1
                '空のノードは0、白黒が混ざると9
                Dim prCodes As New List(Of String)
                For Each prBun As String In prXbun(prI).Split({"／"}, StringSplitOptions.RemoveEmptyEntries)
                    prSeen.Add(prBun)
                    ' The number before ":" is the sentence number used as an index into prIdata.
                    prCodes.Add(prIdata(CInt(prBun.Split(":"c)(0))))
                Next
                ' Sentences 4 (code "1") and 8 (code "0") share a node, so their codes are
                ' distinct and the node is expected to be "9".
                Dim prExpected As String = If(prCodes.Count = 0, "0", If(prCodes.Distinct().Count() > 1, "9", prCodes(0)))
                Assert.Equal(prExpected, prCdata(prI).Trim())
            Next
            ' cdata.txt lines keep their surrounding spaces, so the exact " 9 " line proves that
            ' at least one node is mixed.
            Assert.Contains(" 9 ", prCdata)
            prSeen.Sort()
            ' Comparing the sorted entries with conadata.txt shows that every sentence occurs
            ' exactly once across all nodes.
            Assert.Equal(ReadData("conadata.txt").OrderBy(Function(prLine) prLine), prSeen)
        End Using
    End Sub

    <Fact>
    Public Sub MapCreationAnsweredNoWritesNothing()
        Using prForm As Form1 = Start("data1.txt", "今日は天気が良い。" + vbCrLf, "idata.txt", "0" + vbCrLf)
            ClickAndAnswer(prForm, "Button3", "No")
            ' After "No", data\ still holds only the two input files.
            Assert.Equal({"data1.txt", "idata.txt"}, Directory.GetFiles(Path.Combine(mypath, "data")).Select(Function(prFile) Path.GetFileName(prFile)).OrderBy(Function(prFile) prFile))
            Assert.False(prForm.Controls("Label2").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub MapDisplayShowsNodesByCode()
        ' The second xbun.txt line is empty, which gives an empty white node at row 1, column 2.
        Using prForm As Form1 = Start("zdata.txt", " 2 ",
                                      "xbun.txt", "1:今日は晴れ。／3:明日は雨。" + vbCrLf + vbCrLf + "2:本を読む。" + vbCrLf + "4:店ができた。／5:パンがおいしい。" + vbCrLf,
                                      "cdata.txt", " 0 " + vbCrLf + " 0 " + vbCrLf + " 1 " + vbCrLf + " 9 " + vbCrLf)
            CType(prForm.Controls("Button4"), Button).PerformClick()
            ' Button4 opens Form2, which is found by its name among the open forms.
            Dim prMap As Form = Application.OpenForms("Form2")
            Try
                Dim prNodes() As Label = prMap.Controls.OfType(Of Label)().ToArray()
                ' The labels come back in the order they were added, which is row-major.
                Assert.Equal({"1 3", "", "2", "4 5"}, prNodes.Select(Function(prNode) prNode.Text))
                Assert.Equal({Color.White, Color.White, Color.Black, Color.Gray}, prNodes.Select(Function(prNode) prNode.BackColor))
                ' Node 1 is to the right of node 0 on the same row, and node 2 starts the next
                ' row.
                Assert.True(prNodes(1).Left > prNodes(0).Left And prNodes(2).Top > prNodes(0).Top)
            Finally
                ' The map is closed even when an assertion fails, so no form is left open for the
                ' next test.
                prMap.Close()
            End Try
        End Using
    End Sub
End Class
