''' <summary>
''' Builds a self-organising map of the sentences in data\data.txt, where each sentence becomes a
''' vector of word counts produced by a morphological analyser. Button2 cleans the raw lines into
''' data1.txt and must run before Button3, which reads that file, pairs each sentence by position
''' with a code from idata.txt, runs chasen.exe, and fills prInputs with one row per sentence over a
''' vocabulary of distinct word and part-of-speech pairs. Button3 then trains a square grid of
''' weight vectors with a shrinking neighbourhood and learning rate, and places each sentence on its
''' closest node. It writes the grid side, the node sentences and the node codes to zdata.txt,
''' xbun.txt and cdata.txt. All state lives in form-level arrays that the handlers share.
''' </summary>
Public Class Form1

    '主に前半がプログラム参照資料を翻訳
    Dim mypath As String
    'ファイルを取り込み
    Dim prYA As Integer
    Dim prYB As String

    '単語数を定義
    'ファイル内のデータのカウント数　処理１
    Dim prSentenceCount As Integer
    '\t\nを区切りとして取り出したデータ数カウント数
    Dim prRdataCount As Integer
    '文を抜き出すカウント数　EOSをカウントしない　処理3
    Dim prWordCount As Integer
    '重複なしのカウント数　処理4
    Dim prVocabularyCount As Integer
    '文のカウントする　処理6
    Dim prSentenceNumber As Integer
    '文を検出してから単語をカウントする用　処理7
    Dim prStep As Integer
    'データを何個づつ引き出すか、シャッフルする　処理8
    Dim prInput As Integer
    'ファイル内の文をカウントする
    Dim prCodeCount As Integer

    Dim prLineCount As Integer
    Dim prNumber As String
    '開根数
    Dim prSide As Integer
    '最適勝利ノードの座標
    Dim prBestRow As Integer
    Dim prBestColumn As Integer
    '近傍の半径
    Dim prRadius As Integer
    '学習率
    Dim prRate As Single
    ''' <summary>
    ''' Raw lines from data.txt, 1-based, with room for at most 1000 lines.
    ''' </summary>
    Dim prLines() As String = New String(1000) {}
    ''' <summary>
    ''' Lines of data1.txt. The index is the sentence number, which is also the row used in
    ''' prInputs, prIro and prMix.
    ''' </summary>
    Dim prSentences() As String = New String(1000) {}
    ''' <summary>
    ''' One code per sentence from idata.txt, matched to prSentences by position only.
    ''' </summary>
    Dim prIro() As String = New String(1000) {}
    ''' <summary>
    ''' Code per node: the code of the node's first sentence, or 9 once sentences with different
    ''' codes share the node.
    ''' </summary>
    Dim prNodeCode(,) As Integer = New Integer(75, 75) {}
    ''' <summary>
    ''' Each sentence text prefixed with its number and a colon, as stored on the map nodes.
    ''' </summary>
    Dim prMix() As String = New String(1000) {}
    Dim chasen As String
    ''' <summary>
    ''' Raw analyser output entries, either "EOS" or tab-separated token lines.
    ''' </summary>
    Dim prRdataLines() As String = New String(20000) {}
    ''' <summary>
    ''' Non-EOS tokens only. Column 1 holds the third tab field and column 2 the fourth, which the
    ''' filters treat as the part of speech.
    ''' </summary>
    Dim prWords(,) As String = New String(20000, 2) {}
    Dim Spt() As String
    ''' <summary>
    ''' Distinct (column 1, column 2) pairs. A pair's position is its index in each prInputs row and
    ''' in the third dimension of prWeights.
    ''' </summary>
    Dim prVocabulary(,) As String = New String(20000, 2) {}
    ''' <summary>
    ''' Row is the sentence number and column is the vocabulary index. Every cell is 0 or a multiple
    ''' of 0.3 up to about 0.9.
    ''' </summary>
    Dim prInputs(,) As Single = New Single(1000, 20000) {}
    ''' <summary>
    ''' Indexed like prRdataLines and keeps the EOS markers, so sentence boundaries can be found
    ''' when prInputs is filled.
    ''' </summary>
    Dim prLineWords(,) As String = New String(20000, 2) {}
    ''' <summary>
    ''' Weight vector per grid node: row, column, then vocabulary index.
    ''' </summary>
    Dim prWeights(,,) As Single = New Single(75, 75, 20000) {}
    Dim prDistances(,) As Single = New Single(75, 75) {}
    ''' <summary>
    ''' Sentences placed on each node, joined with "／".
    ''' </summary>
    Dim prNodeSentences(,) As String = New String(75, 75) {}
    Dim prDistance As Single
    Dim prAnswer As MsgBoxResult
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every data and analyser path is built from this directory, so the program expects data
        ' and chasen folders beneath its start folder.
        mypath = System.IO.Directory.GetCurrentDirectory
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'データフォルダをエクスプローラで探索
        Dim myProcess As New System.Diagnostics.ProcessStartInfo
        myProcess.FileName = (mypath + "\data")
        ' The "explore" shell verb opens the folder in a file-browser window instead of launching
        ' a file.
        myProcess.Verb = "explore"
        System.Diagnostics.Process.Start(myProcess)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Label2.Visible = False
        'データを取り込み
        FileOpen(1, (mypath + "\data\data.txt"), OpenMode.Input)
        Try
            ' Resetting the count means only the lines of the current data.txt are written back
            ' below, even if prLines still holds more entries from an earlier import.
            prLineCount = 0
            Do Until EOF(1)
                prLineCount = prLineCount + 1

                ' prLines holds entries 1..1000, so a longer file overruns it. Commas and quotes are
                ' replaced because data1.txt is read back with Input, which splits at commas.
                prLines(prLineCount) = LineInput(1)
                '文字列の置換わえ
                prLines(prLineCount) = prLines(prLineCount).Replace(",", "，").Replace(" ", "").Replace("""", "").Replace(Chr(33088), "")

            Loop


        Finally
            FileClose(1)
        End Try

        'データを書き出し,文字列の塊
        FileOpen(1, (mypath + "\data\data1.txt"), OpenMode.Output)
        ' Writes one cleaned sentence per line. Button3 reads these back as its sentences.
        For prYA As Integer = 1 To prLineCount
            PrintLine(1, prLines(prYA))
        Next
        FileClose(1)


        Label1.Visible = True

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        prAnswer = MsgBox("現在のマップを削除して新しいマップを作成します。よろしいですか？", MsgBoxStyle.YesNo)
        '無(No)を指定した場合

        If prAnswer = MsgBoxResult.No Then
            ' 無（No）の分岐処理
            Exit Sub
        End If
        'こっちは何もしない
        Label2.Visible = False
        ' Training runs synchronously on the UI thread, so the wait cursor is the only feedback
        ' until it ends.
        Cursor.Current = Cursors.WaitCursor

        '変数を初期化 
        prSentenceCount = 0 'ファイルを読み込む４行目から分布図を作成するに必要な配列が追加されていく
        prWordCount = 0
        prVocabularyCount = 1
        ' Starts at 1 because it is raised at each EOS, so the tokens before the first EOS belong
        ' to sentence 1.
        prSentenceNumber = 1
        prStep = 0
        prInput = 0
        prCodeCount = 0
        ' Clears the node results and inputs from a previous run. prWeights is not cleared,
        ' because the initialisation below overwrites every cell the distance step reads.
        ReDim prNodeSentences(75, 75), prNodeCode(75, 75), prInputs(1000, 20000)
        FileOpen(1, (mypath + "\data\data1.txt"), OpenMode.Input)
        Do Until EOF(1)
            prSentenceCount = prSentenceCount + 1
            ' Input reads comma-delimited fields. This gives one field per line only because
            ' Button2 replaced the commas.
            Input(1, prSentences(prSentenceCount))
        Loop
        FileClose(1)

        FileOpen(1, (mypath + "\data\idata.txt"), OpenMode.Input)
        Do Until EOF(1)
            prCodeCount = prCodeCount + 1
            ' The codes are counted separately, so a short idata.txt leaves the later sentences
            ' with no code.
            Input(1, prIro(prCodeCount))
        Loop
        FileClose(1)

        FileOpen(1, (mypath + "\data\conadata.txt"), OpenMode.Output)
        For prYA As Integer = 1 To prSentenceCount
            prNumber = CStr(prYA)
            PrintLine(1, prNumber + ":" + prSentences(prYA))
            'ここは絶対番号付き文章    
            prMix(prYA) = prNumber + ":" + prSentences(prYA)
        Next
        FileClose(1)

        ' Quotes around each path let the directory contain spaces. -o sends the analysis of
        ' data1.txt to rdata.txt.
        chasen = """" + mypath + "\chasen\chasen.exe""" + " " + "-o" + " " + """" + mypath + "\data\rdata.txt""" + " " + """" + mypath + "\data\data1.txt"""
        ' Wait=True blocks until the analyser exits, so rdata.txt is complete before it is read.
        Shell(chasen, AppWinStyle.MinimizedFocus, True)

        '形態素解析から文書単語数カウント　重複あり
        FileOpen(1, (mypath + "\data\rdata.txt"), OpenMode.Input)
        prRdataCount = 0
        Do Until EOF(1)
            prRdataCount = prRdataCount + 1
            Input(1, prRdataLines(prRdataCount))
        Loop
        FileClose(1)

        '文章を整形
        For prYA As Integer = 1 To prRdataCount
            If prRdataLines(prYA) = "EOS" Then
                prLineWords(prYA, 1) = "EOS"
            Else
                ' Each non-EOS line must have at least four tab-separated fields, or Spt(3) fails.
                Spt = Split(prRdataLines(prYA), vbTab, -1, CompareMethod.Binary)
                prLineWords(prYA, 1) = Spt(2)
                prLineWords(prYA, 2) = Spt(3)
            End If
        Next
        '単語単独数の計測　prWordCountは処理用　prVocabularyCountは処理結果の数
        For prYA As Integer = 1 To prRdataCount
            If prRdataLines(prYA) = "EOS" Then
            Else

                prWordCount = prWordCount + 1
                Spt = Split(prRdataLines(prYA), vbTab, -1, CompareMethod.Binary)
                prWords(prWordCount, 1) = Spt(2)
                prWords(prWordCount, 2) = Spt(3)
            End If
        Next

        ' The first token is stored without the particle and punctuation filters, and the loop
        ' below starts at the second token. This is why prVocabularyCount starts at 1.
        prVocabulary(1, 1) = prWords(1, 1)
        prVocabulary(1, 2) = prWords(1, 2)

        ' Example: tokens A(名詞), は(助詞), A(名詞), B(名詞) give the vocabulary A, B. The first A is
        ' stored directly, は is filtered out, and the second A matches an existing entry.
        For prYA As Integer = 1 To prWordCount - 1
            For prYB As Integer = 1 To prVocabularyCount
                '特定のデータを省く
                If Mid(prWords(prYA + 1, 1), 1, 2) = "" Then GoTo prNext
                ' The filters do not depend on prYB. They sit in the inner loop, and because
                ' prVocabularyCount is at least 1 they always run at least once per token.
                If Mid(prWords(prYA + 1, 2), 1, 2) = "助詞" Then GoTo prNext
                If Mid(prWords(prYA + 1, 2), 1, 5) = "記号-句点" Then GoTo prNext
                If Mid(prWords(prYA + 1, 2), 1, 5) = "記号-読点" Then GoTo prNext

                ' A token is a duplicate only when both columns match, so the same surface form
                ' with another part of speech becomes a separate entry.
                If prVocabulary(prYB, 1) = prWords(prYA + 1, 1) And prVocabulary(prYB, 2) = prWords(prYA + 1, 2) Then GoTo prNext

            Next
            '次に書き込む記号の文字数の先決定
            prVocabulary(prVocabularyCount + 1, 1) = prWords(prYA + 1, 1)
            prVocabulary(prVocabularyCount + 1, 2) = prWords(prYA + 1, 2)

            prVocabularyCount = prVocabularyCount + 1
prNext:
        Next

        'データを入力項目に格納
        For prYA As Integer = 1 To prRdataCount
            If prLineWords(prYA, 1) = "EOS" Then
                ' The EOS row raises the counter before the vocabulary scan, so the tokens that
                ' follow go into the next sentence's row.
                prSentenceNumber = prSentenceNumber + 1
            End If

            For prYB As Integer = 1 To prVocabularyCount
                ' A word's cell gets 0.3 per occurrence, reaching about 0.9 after three. Further
                ' occurrences add nothing, because the value is no longer below 0.9.
                If prVocabulary(prYB, 1) = prLineWords(prYA, 1) And prVocabulary(prYB, 2) = prLineWords(prYA, 2) And prInputs(prSentenceNumber, prYB) < 0.9 Then
                    prInputs(prSentenceNumber, prYB) = prInputs(prSentenceNumber, prYB) + 0.3

                End If
            Next
        Next

        '開根数n（ｎ行ｎ列の正方形　ノード数が1000なら　31）それぞれのノードに入力データの数だけ重みベクトルを割り振る
        prSide = Math.Sqrt(prSentenceCount * (2.5 + (Me.TrackBar1.Value * 2.5)))

        'それぞれのノードに入力データの数だけ重みベクトルを割り振る
        For prYA As Integer = 1 To prSide
            For prYB As Integer = 1 To prSide
                For prV As Integer = 1 To prVocabularyCount
                    ' Each weight starts in [0.45, 0.49), so all nodes begin near the midpoint of
                    ' the input range and differ only slightly.
                    prWeights(prYA, prYB, prV) = (0.45 + 0.04 * (Rnd()))
                Next
            Next
        Next

        '開根数を保存
        FileOpen(1, (mypath + "\data\zdata.txt"), OpenMode.Output)
        ' The side length comes from the slider, whose value is only 0 or 1. For prSentenceCount 100
        ' this gives Sqrt(250)→16 or Sqrt(500)→22 nodes. prWeights, prDistances, prNodeSentences and
        ' prNodeCode stop at index 75, so prSide must stay at or below 75.
        Print(1, prSide)
        FileClose(1)
        '======================================================================
        '重み置換
        '======================================================================
        For prT As Integer = 1 To prSentenceCount * 500

            ' prStep runs from 1 to prSentenceCount*500 and drives the linear decay of prRadius and
            ' prRate below. For example, with prSide 30 and prSentenceCount 100, at prStep 25000 the
            ' radius is Round(10*0.5)=5 and the rate is 0.2. Both reach 0 on the last step.
            prStep = prStep + 1

            prInput = prInput + 1 '入力を切り替える
            ' Sentences are presented in file order, cycling 1..prSentenceCount, so each one is
            ' presented 500 times.
            If prInput > prSentenceCount Then prInput = prInput - prSentenceCount

            '個々のノードごとにあらかじめランダムに与えたベクトル
            For prYA As Integer = 1 To prSide
                For prYB As Integer = 1 To prSide
                    '各要素に入力増幅値の２乗を加算
                    prDistance = 0
                    For prV As Integer = 1 To prVocabularyCount
                        ' Squared Euclidean distance. The square root is skipped because only the
                        ' ordering of the distances is used.
                        prDistance = prDistance + (prWeights(prYA, prYB, prV) - prInputs(prInput, prV)) ^ 2
                    Next

                    prDistances(prYA, prYB) = prDistance
                Next
            Next
            '超重要ポイント
            '距離の最小値を探し、最適マッチングノードを探し出す
            prBestRow = 1 'top X
            prBestColumn = 1 'top y
            For prYA As Integer = 1 To prSide
                For prYB As Integer = 1 To prSide
                    ' Only a smaller distance moves the best position, so on ties the earlier node
                    ' in row-major order stays.
                    If prDistances(prYA, prYB) - prDistances(prBestRow, prBestColumn) < 0 Then prBestRow = prYA
                    If prDistances(prYA, prYB) - prDistances(prBestRow, prBestColumn) < 0 Then prBestColumn = prYB
                Next
            Next

            '近傍の範囲
            '重み置換　鳥取大学の論文より
            prRadius = Math.Round(prSide / 3 * (1 - (prStep / (500 * prSentenceCount))), 0)
            '学習ルールによる重みベクトルの計算
            prRate = 0.4 * (1 - (prStep / (prSentenceCount * 500)))
            '最適マッチングノードより一番近い要素を計算
            For prYA As Integer = 0 To prRadius
                ' This block updates the winner's row and column and the block toward higher
                ' indices. Targets beyond prSide are skipped.
                For prYB As Integer = 0 To prRadius
                    ' First block: the winner itself and the nodes at or beyond its row and
                    ' column.
                    If prBestRow + prYA > prSide Then GoTo ReplaceWeight1
                    If prBestColumn + prYB > prSide Then GoTo ReplaceWeight1
                    For prV As Integer = 1 To prVocabularyCount
                        ' Moves the weight toward the input by the fraction prRate. For example,
                        ' with weight 0.47, input 0.3 and rate 0.2, the new weight is 0.47 + 0.2 ×
                        ' (0.3 − 0.47) = 0.436.
                        prWeights(prBestRow + prYA, prBestColumn + prYB, prV) = prWeights(prBestRow + prYA, prBestColumn + prYB, prV) + prRate * (prInputs(prInput, prV) - prWeights(prBestRow + prYA, prBestColumn + prYB, prV))
                    Next
ReplaceWeight1:
                Next
            Next
            For prYA As Integer = 0 To prRadius
                ' Columns start at 1 because the winner's column was already updated in the first
                ' block.
                For prYB As Integer = 1 To prRadius
                    If prBestRow + prYA > prSide Then GoTo ReplaceWeight2
                    ' The lower bound lets index 0 through, and the arrays do include that index.
                    If prBestColumn - prYB < 0 Then GoTo ReplaceWeight2
                    For prV As Integer = 1 To prVocabularyCount
                        prWeights(prBestRow + prYA, prBestColumn - prYB, prV) = prWeights(prBestRow + prYA, prBestColumn - prYB, prV) + prRate * (prInputs(prInput, prV) - prWeights(prBestRow + prYA, prBestColumn - prYB, prV))
                    Next
ReplaceWeight2:
                Next
            Next
            ' prYA starts at 1 so the winner's own row is not moved twice. The 0..prRadius square
            ' around the winner is covered once in total by the four blocks.
            For prYA As Integer = 1 To prRadius
                For prYB As Integer = 0 To prRadius
                    If prBestRow - prYA < 0 Then GoTo ReplaceWeight3
                    If prBestColumn + prYB > prSide Then GoTo ReplaceWeight3
                    For prV As Integer = 1 To prVocabularyCount
                        prWeights(prBestRow - prYA, prBestColumn + prYB, prV) = prWeights(prBestRow - prYA, prBestColumn + prYB, prV) + prRate * (prInputs(prInput, prV) - prWeights(prBestRow - prYA, prBestColumn + prYB, prV))
                    Next
ReplaceWeight3:
                Next
            Next
            ' Fourth block: the remaining diagonal area above and to the left of the winner, with
            ' both offsets at least 1.
            For prYA As Integer = 1 To prRadius
                For prYB As Integer = 1 To prRadius
                    If prBestRow - prYA < 0 Then GoTo ReplaceWeight4
                    If prBestColumn - prYB < 0 Then GoTo ReplaceWeight4
                    For prV As Integer = 1 To prVocabularyCount
                        prWeights(prBestRow - prYA, prBestColumn - prYB, prV) = prWeights(prBestRow - prYA, prBestColumn - prYB, prV) + prRate * (prInputs(prInput, prV) - prWeights(prBestRow - prYA, prBestColumn - prYB, prV))
                    Next
ReplaceWeight4:
                Next
            Next
        Next

        '文と単語単独ごとにスキャニング　prSentenceCountは文章数　文章が処理の主体. 単語ごとに処理重ねる
        For prT As Integer = 1 To prSentenceCount
            ' Mapping pass: after training, each sentence is assigned once to its nearest node
            ' under the final weights, with no further weight change.
            For prYA As Integer = 1 To prSide
                For prYB As Integer = 1 To prSide
                    'prWeightsは行列を表す
                    '各単語要素に入力増幅値の２乗を加算
                    prDistance = 0

                    For prV As Integer = 1 To prVocabularyCount
                        prDistance = prDistance + (prWeights(prYA, prYB, prV) - prInputs(prT, prV)) ^ 2
                    Next
                    prDistances(prYA, prYB) = prDistance
                Next
            Next

            '距離の最小値を探し、最適マッチングノードを探し出す
            prBestRow = 1
            prBestColumn = 1
            For prYA As Integer = 1 To prSide
                For prYB As Integer = 1 To prSide
                    ' Uses the same tie rule as in training, so a sentence equally close to
                    ' several nodes lands on the earliest one.
                    If prDistances(prYA, prYB) - prDistances(prBestRow, prBestColumn) < 0 Then prBestRow = prYA
                    If prDistances(prYA, prYB) - prDistances(prBestRow, prBestColumn) < 0 Then prBestColumn = prYB
                Next
            Next

            '文ごとにおける白黒の値を処理
            '同じ場所に複数の文章が峻別された場合の処理
            If prNodeSentences(prBestRow, prBestColumn) <> "" And prNodeCode(prBestRow, prBestColumn) = prIro(prT) Then
                prNodeSentences(prBestRow, prBestColumn) = prNodeSentences(prBestRow, prBestColumn) + "／" + prMix(prT)
            Else
                If prNodeSentences(prBestRow, prBestColumn) <> "" Then
                    prNodeSentences(prBestRow, prBestColumn) = prNodeSentences(prBestRow, prBestColumn) + "／" + prMix(prT)
                    ' A code mismatch marks the node 9. Later sentences are then only appended,
                    ' and the node stays 9 unless a later sentence's own code is 9.
                    prNodeCode(prBestRow, prBestColumn) = 9
                Else
                    ' The first sentence on an empty node sets both its text and its code.
                    prNodeSentences(prBestRow, prBestColumn) = prMix(prT)
                    prNodeCode(prBestRow, prBestColumn) = prIro(prT)
                End If


            End If

        Next

        ' Both files are written row by row as prSide*prSide lines in the same order, and their side
        ' length is stored in zdata.txt.
        FileOpen(1, (mypath + "\data\xbun.txt"), OpenMode.Output)
        For prYA As Integer = 1 To prSide
            For prYB As Integer = 1 To prSide
                ' Empty nodes produce empty lines, which keeps one line per node in row-major
                ' order.
                PrintLine(1, prNodeSentences(prYA, prYB))
            Next
        Next
        FileClose(1)

        FileOpen(1, (mypath + "\data\cdata.txt"), OpenMode.Output)
        For prYA As Integer = 1 To prSide
            For prYB As Integer = 1 To prSide
                ' Nodes that never received a sentence are written as 0, the default of the
                ' cleared array.
                PrintLine(1, prNodeCode(prYA, prYB))
            Next
        Next
        FileClose(1)

        ' Label2 signals that the map files are finished. Button2 and Button3 hide it again when
        ' they start.
        Label2.Visible = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Shows the default instance of Form2.
        Form2.Show()

    End Sub
End Class
