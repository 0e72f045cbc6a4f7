''' <summary>
''' Builds a read-only grid view of a square map from three files in the data folder under the
''' current directory. zdata.txt gives the side length. xbun.txt (one text line per node) and
''' cdata.txt (one integer code per node) are read together in row-major order. Each node becomes a
''' 48×36 label whose colour comes from its code and whose text is the list of sentence numbers in
''' it. The form is then sized to fit the grid exactly.
''' </summary>
Public Class Form2

    Dim mypath As String
    '開根数（ｎ行ｎ列の正方形）
    Dim prSide As Integer
    '白黒の値ごとのノードの色　0白 1黒 9灰 2～8その他
    Dim prIro() As Color = {Color.White, Color.Black, Color.Pink, Color.LightBlue, Color.LightGreen, Color.Yellow, Color.Orange, Color.Violet, Color.Cyan, Color.Gray}
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mypath = System.IO.Directory.GetCurrentDirectory
        Dim prNodeSentences As String
        Dim prNodeCode As Integer
        Dim prNode As Label

        '開根数を読み込み
        FileOpen(1, (mypath + "\data\zdata.txt"), OpenMode.Input)
        ' Input reads one numeric field, so surrounding spaces are ignored; a file containing " 2
        ' " gives a 2×2 grid.
        Input(1, prSide)
        FileClose(1)

        'xbun.txtとcdata.txtは同じ順番で行ごとにprSide*prSide行
        FileOpen(1, (mypath + "\data\xbun.txt"), OpenMode.Input)
        FileOpen(2, (mypath + "\data\cdata.txt"), OpenMode.Input)
        ' Rows are the outer loop, so line k of both files (from 0) lands at row k \ prSide,
        ' column k Mod prSide.
        For prYA As Integer = 1 To prSide
            For prYB As Integer = 1 To prSide
                prNodeSentences = LineInput(1)
                Input(2, prNodeCode)

                'ノードを作成　文の絶対番号を表示
                prNode = New Label()
                prNode.BorderStyle = BorderStyle.FixedSingle
                prNode.TextAlign = ContentAlignment.MiddleCenter
                prNode.Location = New Point((prYB - 1) * 48, (prYA - 1) * 36)
                prNode.Size = New Size(48, 36)
                ' The code indexes prIro directly: 0 is white, 1 is black, 9 is gray and 2 to 8
                ' are the other colours.
                prNode.BackColor = prIro(prNodeCode)
                If prNodeCode = 1 Then prNode.ForeColor = Color.White
                For Each prBun As String In Split(prNodeSentences, "／")
                    ' Only the part before ":" is kept, so "1:今日は晴れ。／3:明日は雨。" becomes " 1 3". An
                    ' empty line adds nothing.
                    If prBun <> "" Then prNode.Text = prNode.Text + " " + Split(prBun, ":")(0)
                Next
                ' Removes the leading space left by the first append, giving "1 3".
                prNode.Text = Trim(prNode.Text)
                'マウスを置くと文を表示
                ToolTip1.SetToolTip(prNode, prNodeSentences)
                Me.Controls.Add(prNode)
            Next
        Next
        FileClose(1)
        FileClose(2)

        ' Client size is exactly the grid, for example 96×72 when the side is 2.
        Me.ClientSize = New Size(prSide * 48, prSide * 36)
    End Sub
End Class
