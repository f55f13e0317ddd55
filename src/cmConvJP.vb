''' <summary>
''' Replaces Japanese kana in a string with substitute characters from a fixed lookup table. The
''' constructor fills _dicU2B with one entry per listed hiragana and katakana character, plus one
''' for the character 一, each mapped to a single character built from a code point. ConvU2B then
''' walks the input one character at a time and swaps in the table value wherever a key matches. The
''' table is filled once per instance and only read afterwards, so one instance can convert any
''' number of strings.
''' </summary>
Public Class cmConvJP
    ''' <summary>
    ''' Keys are one-character strings, so they match the single characters Mid returns in ConvU2B.
    ''' Each value is one character, so a conversion never changes the string's length.
    ''' </summary>
    Private _dicU2B As New Dictionary(Of String, String)

    Public Sub New()

        ' An error while filling, such as Add meeting a key already present, jumps to ErrHand. The
        ' entries added before it remain, and the instance can still be used with that partial
        ' table.
        On Error GoTo ErrHand
        _dicU2B.Clear()

        ' The values rise by one per line in key order, from here to the last katakana entry; each
        ' line carries its own value, so moving or removing a line does not renumber the others.
        _dicU2B.Add("ぁ", ChrW(&HF6F7))
        _dicU2B.Add("あ", ChrW(&HF6F8))
        _dicU2B.Add("ぃ", ChrW(&HF6F9))
        _dicU2B.Add("い", ChrW(&HF6FA))
        _dicU2B.Add("ぅ", ChrW(&HF6FB))
        _dicU2B.Add("う", ChrW(&HF6FC))
        _dicU2B.Add("ぇ", ChrW(&HF6FD))
        _dicU2B.Add("え", ChrW(&HF6FE))
        _dicU2B.Add("ぉ", ChrW(&HF6FF))
        _dicU2B.Add("お", ChrW(&HF700))
        _dicU2B.Add("か", ChrW(&HF701))
        _dicU2B.Add("が", ChrW(&HF702))
        _dicU2B.Add("き", ChrW(&HF703))
        _dicU2B.Add("ぎ", ChrW(&HF704))
        _dicU2B.Add("く", ChrW(&HF705))
        _dicU2B.Add("ぐ", ChrW(&HF706))
        _dicU2B.Add("け", ChrW(&HF707))
        _dicU2B.Add("げ", ChrW(&HF708))
        _dicU2B.Add("こ", ChrW(&HF709))
        _dicU2B.Add("ご", ChrW(&HF70A))
        _dicU2B.Add("さ", ChrW(&HF70B))
        _dicU2B.Add("ざ", ChrW(&HF70C))
        _dicU2B.Add("し", ChrW(&HF70D))
        _dicU2B.Add("じ", ChrW(&HF70E))
        _dicU2B.Add("す", ChrW(&HF70F))
        _dicU2B.Add("ず", ChrW(&HF710))
        _dicU2B.Add("せ", ChrW(&HF711))
        _dicU2B.Add("ぜ", ChrW(&HF712))
        _dicU2B.Add("そ", ChrW(&HF713))
        _dicU2B.Add("ぞ", ChrW(&HF714))
        _dicU2B.Add("た", ChrW(&HF715))
        _dicU2B.Add("だ", ChrW(&HF716))
        _dicU2B.Add("ち", ChrW(&HF717))
        _dicU2B.Add("ぢ", ChrW(&HF718))
        _dicU2B.Add("っ", ChrW(&HF719))
        _dicU2B.Add("つ", ChrW(&HF71A))
        _dicU2B.Add("づ", ChrW(&HF71B))
        _dicU2B.Add("て", ChrW(&HF71C))
        _dicU2B.Add("で", ChrW(&HF71D))
        _dicU2B.Add("と", ChrW(&HF71E))
        _dicU2B.Add("ど", ChrW(&HF71F))
        _dicU2B.Add("な", ChrW(&HF720))
        _dicU2B.Add("に", ChrW(&HF721))
        _dicU2B.Add("ぬ", ChrW(&HF722))
        _dicU2B.Add("ね", ChrW(&HF723))
        _dicU2B.Add("の", ChrW(&HF724))
        _dicU2B.Add("は", ChrW(&HF725))
        _dicU2B.Add("ば", ChrW(&HF726))
        _dicU2B.Add("ぱ", ChrW(&HF727))
        _dicU2B.Add("ひ", ChrW(&HF728))
        _dicU2B.Add("び", ChrW(&HF729))
        _dicU2B.Add("ぴ", ChrW(&HF72A))
        _dicU2B.Add("ふ", ChrW(&HF72B))
        _dicU2B.Add("ぶ", ChrW(&HF72C))
        _dicU2B.Add("ぷ", ChrW(&HF72D))
        _dicU2B.Add("へ", ChrW(&HF72E))
        _dicU2B.Add("べ", ChrW(&HF72F))
        _dicU2B.Add("ぺ", ChrW(&HF730))
        _dicU2B.Add("ほ", ChrW(&HF731))
        _dicU2B.Add("ぼ", ChrW(&HF732))
        _dicU2B.Add("ぽ", ChrW(&HF733))
        _dicU2B.Add("ま", ChrW(&HF734))
        _dicU2B.Add("み", ChrW(&HF735))
        _dicU2B.Add("む", ChrW(&HF736))
        _dicU2B.Add("め", ChrW(&HF737))
        _dicU2B.Add("も", ChrW(&HF738))
        _dicU2B.Add("ゃ", ChrW(&HF739))
        _dicU2B.Add("や", ChrW(&HF73A))
        _dicU2B.Add("ゅ", ChrW(&HF73B))
        _dicU2B.Add("ゆ", ChrW(&HF73C))
        _dicU2B.Add("ょ", ChrW(&HF73D))
        _dicU2B.Add("よ", ChrW(&HF73E))
        _dicU2B.Add("ら", ChrW(&HF73F))
        _dicU2B.Add("り", ChrW(&HF740))
        _dicU2B.Add("る", ChrW(&HF741))
        _dicU2B.Add("れ", ChrW(&HF742))
        _dicU2B.Add("ろ", ChrW(&HF743))
        _dicU2B.Add("ゎ", ChrW(&HF744))
        _dicU2B.Add("わ", ChrW(&HF745))
        _dicU2B.Add("ゐ", ChrW(&HF746))
        _dicU2B.Add("ゑ", ChrW(&HF747))
        _dicU2B.Add("を", ChrW(&HF748))
        _dicU2B.Add("ん", ChrW(&HF749))
        ' The katakana entries continue the same sequence straight after ん.
        _dicU2B.Add("ァ", ChrW(&HF74A))
        _dicU2B.Add("ア", ChrW(&HF74B))
        _dicU2B.Add("ィ", ChrW(&HF74C))
        _dicU2B.Add("イ", ChrW(&HF74D))
        _dicU2B.Add("ゥ", ChrW(&HF74E))
        _dicU2B.Add("ウ", ChrW(&HF74F))
        _dicU2B.Add("ェ", ChrW(&HF750))
        _dicU2B.Add("エ", ChrW(&HF751))
        _dicU2B.Add("ォ", ChrW(&HF752))
        _dicU2B.Add("オ", ChrW(&HF753))
        _dicU2B.Add("カ", ChrW(&HF754))
        _dicU2B.Add("ガ", ChrW(&HF755))
        _dicU2B.Add("キ", ChrW(&HF756))
        _dicU2B.Add("ギ", ChrW(&HF757))
        _dicU2B.Add("ク", ChrW(&HF758))
        _dicU2B.Add("グ", ChrW(&HF759))
        _dicU2B.Add("ケ", ChrW(&HF75A))
        _dicU2B.Add("ゲ", ChrW(&HF75B))
        _dicU2B.Add("コ", ChrW(&HF75C))
        _dicU2B.Add("ゴ", ChrW(&HF75D))
        _dicU2B.Add("サ", ChrW(&HF75E))
        _dicU2B.Add("ザ", ChrW(&HF75F))
        _dicU2B.Add("シ", ChrW(&HF760))
        _dicU2B.Add("ジ", ChrW(&HF761))
        _dicU2B.Add("ス", ChrW(&HF762))
        _dicU2B.Add("ズ", ChrW(&HF763))
        _dicU2B.Add("セ", ChrW(&HF764))
        _dicU2B.Add("ゼ", ChrW(&HF765))
        _dicU2B.Add("ソ", ChrW(&HF766))
        _dicU2B.Add("ゾ", ChrW(&HF767))
        _dicU2B.Add("タ", ChrW(&HF768))
        _dicU2B.Add("ダ", ChrW(&HF769))
        _dicU2B.Add("チ", ChrW(&HF76A))
        _dicU2B.Add("ヂ", ChrW(&HF76B))
        _dicU2B.Add("ッ", ChrW(&HF76C))
        _dicU2B.Add("ツ", ChrW(&HF76D))
        _dicU2B.Add("ヅ", ChrW(&HF76E))
        _dicU2B.Add("テ", ChrW(&HF76F))
        _dicU2B.Add("デ", ChrW(&HF770))
        _dicU2B.Add("ト", ChrW(&HF771))
        _dicU2B.Add("ド", ChrW(&HF772))
        _dicU2B.Add("ナ", ChrW(&HF773))
        _dicU2B.Add("ニ", ChrW(&HF774))
        _dicU2B.Add("ヌ", ChrW(&HF775))
        _dicU2B.Add("ネ", ChrW(&HF776))
        _dicU2B.Add("ノ", ChrW(&HF777))
        _dicU2B.Add("ハ", ChrW(&HF778))
        _dicU2B.Add("バ", ChrW(&HF779))
        _dicU2B.Add("パ", ChrW(&HF77A))
        _dicU2B.Add("ヒ", ChrW(&HF77B))
        _dicU2B.Add("ビ", ChrW(&HF77C))
        _dicU2B.Add("ピ", ChrW(&HF77D))
        _dicU2B.Add("フ", ChrW(&HF77E))
        _dicU2B.Add("ブ", ChrW(&HF77F))
        _dicU2B.Add("プ", ChrW(&HF780))
        _dicU2B.Add("ヘ", ChrW(&HF781))
        _dicU2B.Add("ベ", ChrW(&HF782))
        _dicU2B.Add("ペ", ChrW(&HF783))
        _dicU2B.Add("ホ", ChrW(&HF784))
        _dicU2B.Add("ボ", ChrW(&HF785))
        _dicU2B.Add("ポ", ChrW(&HF786))
        _dicU2B.Add("マ", ChrW(&HF787))
        _dicU2B.Add("ミ", ChrW(&HF788))
        _dicU2B.Add("ム", ChrW(&HF789))
        _dicU2B.Add("メ", ChrW(&HF78A))
        _dicU2B.Add("モ", ChrW(&HF78B))
        _dicU2B.Add("ャ", ChrW(&HF78C))
        _dicU2B.Add("ヤ", ChrW(&HF78D))
        _dicU2B.Add("ュ", ChrW(&HF78E))
        _dicU2B.Add("ユ", ChrW(&HF78F))
        _dicU2B.Add("ョ", ChrW(&HF790))
        _dicU2B.Add("ヨ", ChrW(&HF791))
        _dicU2B.Add("ラ", ChrW(&HF792))
        _dicU2B.Add("リ", ChrW(&HF793))
        _dicU2B.Add("ル", ChrW(&HF794))
        _dicU2B.Add("レ", ChrW(&HF795))
        _dicU2B.Add("ロ", ChrW(&HF796))
        _dicU2B.Add("ヮ", ChrW(&HF797))
        _dicU2B.Add("ワ", ChrW(&HF798))
        _dicU2B.Add("ヰ", ChrW(&HF799))
        _dicU2B.Add("ヱ", ChrW(&HF79A))
        _dicU2B.Add("ヲ", ChrW(&HF79B))
        _dicU2B.Add("ン", ChrW(&HF79C))
        _dicU2B.Add("ヴ", ChrW(&HF79D))
        _dicU2B.Add("ヵ", ChrW(&HF79E))
        _dicU2B.Add("ヶ", ChrW(&HF79F))

        ' This single kanji stands apart from the kana run, with a value just below where that run
        ' starts.
        _dicU2B.Add("一", ChrW(&HF6F3))

        ' The count written here shows how many entries were added, including when an error cut
        ' the table short.
        Console.WriteLine("dicLen:" & _dicU2B.Count)
ExitHere:
        On Error Resume Next
        Exit Sub
ErrHand:
        ErrorSave("cmdConvJP_New")
        Resume ExitHere

    End Sub

    '將日文unicode轉換
    Public Function ConvU2B(psUniStr As String) As String
        ' Returns the input unchanged when the table or the input is empty. Otherwise each
        ' character is looked up on its own: mapped kana are replaced one for one, and everything
        ' else, including punctuation and other kanji, is copied through. For example, "アイ1"
        ' becomes the table values for ア and イ followed by 1.
        On Error GoTo ErrHand
        ConvU2B = psUniStr
        ' The table can be empty if the constructor failed before its first Add, in which case
        ' there is nothing to replace.
        If _dicU2B.Count = 0 Then Exit Function
        If psUniStr.Length = 0 Then Exit Function
        Dim sRetStr As String = ""

        Dim l As Integer
        Dim sChar As String

        ' Mid is 1-based, so l runs from 1 to Length. Each step takes one UTF-16 char, so a
        ' character outside the Basic Multilingual Plane is seen as two halves that never match a
        ' key.
        For l = 1 To psUniStr.Length
            sChar = Mid(psUniStr, l, 1)

            ' Matching is on the exact character, so a voiced kana written as a base kana plus a
            ' separate combining mark has only its base character replaced.
            If _dicU2B.ContainsKey(sChar) = True Then
                sRetStr = sRetStr & _dicU2B(sChar)
            Else
                sRetStr = sRetStr & sChar
            End If
        Next

        ConvU2B = sRetStr

ExitHere:
        On Error Resume Next
        Exit Function
ErrHand:
        ' After an error, the function returns what ConvU2B already held, which is the original
        ' input, because the result is assigned only after the loop completes.
        ErrorSave("ConvU2B")
        Resume ExitHere
    End Function


End Class
