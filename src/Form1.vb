' Converts name text between three forms, the characters themselves, "U+" hex code point strings
' and MJ names such as MJ000001, using lookup arrays that Form1_Load fills from the TextData
' strings of MJ601_01 to MJ601_03, MJIH00201 and HK_01. Each text element becomes hex code units,
' surrogate pairs are merged and a following selector is joined with "_", and the code point range
' picks the kana, hentaigana or main MJ table. The same routines serve three text boxes and the
' selected cell of a workbook opened through Excel interop, writing results to neighbouring
' columns. The Excel handlers share xlApp, xlBook1, xlSheet and xlRange, so a workbook must be
' opened first.
Imports System.Text
Imports system.Runtime.InteropServices.Marshal
Imports EXCEL = Microsoft.Office.Interop.Excel

Public Class Form1
    ' 変換テーブルデータクラス
    Private Class MJDataMap
        ' ID,Unicode,MJ図形名,戸籍統一文字番号,住基ネット統一文字コード,UCS表,IVS表,UCS対応表,住民基本台帳ネットワークシステムのしようにおける文字コード
        Public dicID As String           ' ID
        ''' <summary>
        ''' Built in MJ601Split by joining record fields 4 and 5 as field4 &amp; "_" &amp; ":U+"
        ''' &amp; field5, not taken from a column of its own.
        ''' </summary>
        Public dicUnicode As String      ' Unicode 4桁 or 5桁 or 6桁
        Public dicMJ As String           ' MJ図形名
        Public dicKoseki As String       ' 戸籍統一文字番号
        Public dicJuuki As String        ' 住基ネット統一文字コード
        ''' <summary>
        ''' Compared as "U+" &amp; hex in strUnicodeToMJ6Search_UCS and cut by two characters in
        ''' MJ6ToUnicodeSearch, so the table text has to start with "U+" for both directions to line
        ''' up.
        ''' </summary>
        Public dicUCS As String          ' UCS表
        ''' <summary>
        ''' Compared directly with strings such as "845B_E0100" made by TextElementToUCS and
        ''' returned unchanged by MJ6ToUnicodeSearch, so matching needs the base_selector hex form
        ''' without a "U+" prefix.
        ''' </summary>
        Public dicIVS As String          ' IVS表

        ''' <summary>
        ''' This and dicMapPUP are both set to "" by MJ601Split.
        ''' </summary>
        Public dicMapUCS As String       ' UCS対応表 5桁
        Public dicMapPUP As String       ' 住民基本台帳ネットワークシステムのしようにおける文字コード 5桁

        ' コンストラクタ
        Public Sub New(ByVal id As String, ByVal unicode As String, ByVal mj As String, ByVal koseki As String, ByVal juuki As String, ByVal ucs As String, ByVal ivs As String, ByVal m_ucs As String, ByVal m_pup As String)
            ' Copies the nine arguments into the fields in order with no parsing or checks, so the
            ' caller alone decides which record column lands in which field.
            Me.dicID = id  ' ID
            Me.dicUnicode = unicode
            Me.dicMJ = mj              ' MJ図形名
            Me.dicKoseki = koseki      ' 戸籍統一文字番号
            Me.dicJuuki = juuki        ' 住基ネット統一文字コード
            Me.dicUCS = ucs            ' UCS表
            Me.dicIVS = ivs            ' IVS表
            Me.dicMapUCS = m_ucs
            Me.dicMapPUP = m_pup
        End Sub
    End Class
    ' 変換テーブルデータの配列
    Private arrayMJMap As MJDataMap()

#Region "== 平仮名等のMJ文字変換を行う ================ ='09.01.21' s"
    ''' <summary>
    ''' One row of the hentaigana table from HentaiganaSplit, one field per comma column in the
    ''' constructor's order; the conversions here read dicMJ and dicUnicode, matching dicUnicode by
    ''' substring and dropping its first two characters when returning a code.
    ''' </summary>
    Private Class Hentaigana
        Public dicID As String                 ' ID (001(平仮名)～)
        Public dicMJ As String                 ' MJ文字図形名
        Public dicCharName As String           ' 活字表記
        ''' <summary>
        ''' Matched with Like "*U+hex*", so a field holding several "U+" codes matches any one of
        ''' them.
        ''' </summary>
        Public dicUnicode As String            ' Unicode (変体仮名)
        Public dicMoji As String               ' 該当平仮名
        Public dicMojiUnicode As String        ' 該当平仮名のUnicode
        Public dicOnka As String               ' 音価（該当平仮名の場合）
        Public dicKoseki As String             ' 戸籍統一文字番号
        Public dicGaku As String               ' 「教育に関する漢字」の場合の小学校学年

        ' コンストラクタ
        Public Sub New(ByVal id As String, ByVal mj As String, ByVal charname As String, ByVal unicode As String, ByVal moji As String, ByVal mojiunicode As String, ByVal onka As String, ByVal koseki As String, ByVal gaku As String)
            Me.dicID = id                       ' ID (001(平仮名)～)
            Me.dicMJ = mj                       ' MJ文字図形名
            Me.dicCharName = charname           ' 活字表記
            Me.dicUnicode = unicode             ' Unicode (変体仮名)
            Me.dicMoji = moji                   ' 該当平仮名
            Me.dicMojiUnicode = mojiunicode     ' 該当平仮名のUnicode
            Me.dicOnka = onka                   ' 音価（該当平仮名の場合）
            Me.dicKoseki = koseki               ' 戸籍統一文字番号
            Me.dicGaku = gaku                   ' 「教育に関する漢字」の場合の小学校学年
        End Sub
    End Class
    ' 変体仮名の配列
    Private arrayHentaigana As Hentaigana()

    ''' <summary>
    ''' Three-column row from HiraganaKatakanaSplit; HiraganaKatakanaToMJNumber matches dicUnicode
    ''' by substring, and HiraganaKatakanaMJToUnicodeSearch matches dicMJ exactly and returns
    ''' dicUnicode minus its first two characters.
    ''' </summary>
    Private Class HiraganaKatakana
        Public dicID As String             ' ID (平仮名:001～072,片仮名:073～131,変体仮名:6201～6391)
        Public dicMJ As String             ' MJ文字図形名 (MJ100053～100192)
        Public dicUnicode As String        ' Unicode (変体仮名:000～072,ヘ・゘:073～074,片仮名:ヰ～ヿ)

        ' コンストラクタ
        Public Sub New(ByVal id As String, ByVal mj As String, ByVal unicode As String)
            Me.dicID = id                       ' ID (平仮名:001～072,片仮名:073～131,変体仮名:6201～6391)
            Me.dicMJ = mj                       ' MJ文字図形名 (MJ100053～100192)
            Me.dicUnicode = unicode             ' Unicode (変体仮名:000～072,ヘ・゘:073～074,片仮名:ヰ～ヿ)
        End Sub
    End Class
    ''' <summary>
    ''' Filled by HiraganaKatakanaSplit at load; searched only for code points from 3040 to 30FF hex
    ''' and for MJ numbers 100000 to 100192.
    ''' </summary>
    Private arrayHiraganaKatakana As HiraganaKatakana()
#End Region


    ' 初期設定の幅
    Dim intWidth As Integer = 700

    ' 初期設定の高さ
    Dim intHeight As Integer = 400
    ''' <summary>
    ''' Form height used while a workbook is open or cbFormSize is unchecked; intWidth is kept in
    ''' both layouts.
    ''' </summary>
    Dim intExcelHeight As Integer = 150

#Region "表示されたMJ文字を変換する ''09.02.12"
    ' MJ文字コードをテキストボックスから取得
    ' MJ文字を区切る
    ' MJ文字を取得
    ' 変換データテーブルからUnicodeを取得
    ' テキストボックスにUnicodeを表示
    ' UnicodeをMJ文字に変換
    ' MJ文字をテキストボックスに表示

    ' 変換した際のMJ文字配列
    Dim MJNum() As String
    ''' <summary>
    ''' MJNum holds the first 20 pieces of the latest conversion and intMJCount how many slots are
    ''' filled; every conversion routine re-creates MJNum with 20 slots and resets the count, and
    ''' pieces beyond the twentieth still go to the output text but are not stored here.
    ''' </summary>
    Dim intMJCount As Integer
#End Region

#Region "Excel変換 09.01.20"
    ''' <summary>
    ''' Shared by all workbook handlers: ExcelFileOpen sets xlApp, xlBook1 and xlSheet, and each
    ''' cell routine re-reads xlSheet from the active sheet and xlRange from the current selection
    ''' before use.
    ''' </summary>
    Dim xlApp As EXCEL.Application
    Dim xlBooks As EXCEL.Workbooks
    Dim xlBook1 As EXCEL.Workbook
    Dim xlSheet As EXCEL.Worksheet
    Dim xlSheet1 As EXCEL.Worksheet
    Dim xlSheet2 As EXCEL.Worksheet
    Dim xlSheet3 As EXCEL.Worksheet
    Dim xlRange As EXCEL.Range
#End Region

    ''' <summary>
    ''' Folder part of the opened workbook path, up to and including the last backslash.
    ''' </summary>
    Dim strFolderLPath As String = ""
    ''' <summary>
    ''' Path of the opened workbook, replaced by the chosen path after a Save As; Form1_Activated
    ''' refreshes the cell label only while it is non-empty.
    ''' </summary>
    Dim strFileName As String = ""
    ''' <summary>
    ''' Set by ExcelSaveFileDialog so btExcelSaveFileDialog_Click_1 knows whether the workbook was
    ''' closed and the form should return to text-box mode.
    ''' </summary>
    Dim blExcelClose As Boolean = False

    Dim blImage As Boolean = False

    ''' <summary>
    ''' True from a successful open until ExcelSaveFileDialog quits Excel; Form1_Activated touches
    ''' the Excel objects only while it is True.
    ''' </summary>
    Dim blxlApp As Boolean = False

    ' フォームのロード処理
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The three tables are built first because every conversion searches them; each Split
        ' routine catches and reports its own failure, so loading carries on with whatever rows
        ' were parsed.
        Try
            ' MJ文字の分割
            MJ601Split()

            ' 変体仮名の分割
            HentaiganaSplit()

            ' 平・片仮名変換の分割
            HiraganaKatakanaSplit()

            ' フォーカス
            btStringToUTF8Num.Select()

            ' 幅の設定処理
            Me.Size = New Size(intWidth, intHeight)
            Me.Activate()

            ' Starts in text-box mode: on the Excel side only opening a workbook is allowed until
            ' ExcelFileOpen succeeds, and the MJ/UCS button stays off until tbMJNumber or tbUCS
            ' gets text.
            btExcelOpenFileDialog.Enabled = True
            btExcelSaveFileDialog.Enabled = False
            btExcelMJConvert.Enabled = False
            btExcelMJConvertContinue.Enabled = False
            lbSelectRange.Enabled = False

            ' Matches the full-height size set above; if this changes the box state,
            ' cbFormSize_CheckedChanged applies the same size again.
            cbFormSize.Checked = True

            btMJStringConvert.Enabled = True
            btMJNumberUCSConvert.Enabled = False


            btAppExit.Enabled = True


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ' MJ文字の分割
    Private Sub MJ601Split()
        ' Concatenates the records of MJ601_01, MJ601_02 and MJ601_03 into arrayMJMap: records are
        ' separated by "/", fields by ",", and carriage returns are removed first so they do not
        ' end up inside a field. x runs across all three sources, so rows of later sources follow
        ' the earlier ones.
        Try
            Dim strArray0_2 As String = ""
            Dim splitScount As Integer = 0
            Dim intAllCount As Integer = 0
            Dim x As Integer = 0

            For j As Integer = 0 To 2


                ' Each pass reads one source; only the object type differs between the branches.
                Select Case j
                    Case 0
                        Dim objset As New MJ601_01()
                        strArray0_2 = objset.TextData
                    Case 1
                        Dim objset As New MJ601_02()
                        strArray0_2 = objset.TextData
                    Case 2
                        Dim objset As New MJ601_03()
                        strArray0_2 = objset.TextData
                End Select

                ' Retカットをして、「/」で一括分割
                strArray0_2 = strArray0_2.Replace(vbCr, "")
                Dim splitStr() As String = strArray0_2.Split("/"c)

                ' 一括分割した数の合計を加算して、大きさを再設定
                Select Case j
                    ' Every branch takes the record count of the current source.
                    Case 0
                        splitScount = splitStr.Length
                    Case 1
                        splitScount = splitStr.Length
                    Case 2
                        splitScount = splitStr.Length
                End Select


                intAllCount = intAllCount + splitScount

                ' Preserve keeps the rows of earlier sources while the array grows; for example 3
                ' records then 2 records give sizes 3 and then 5, with x continuing at 3.
                ReDim Preserve arrayMJMap(intAllCount - 1)

                For i As Integer = 0 To splitStr.Length - 1

                    ' Fields are taken as 0 ID, 1 MJ name, 2 koseki number, 3 juuki code, 4 UCS
                    ' and 5 IVS; a record with fewer than six fields throws here, and the catch
                    ' ends the whole load with the remaining slots left Nothing.
                    Dim splitdatStr() = splitStr(i).Split(","c)
                    ' 桁数には大きさがあります。
                    arrayMJMap(x) = New MJDataMap(splitdatStr(0), splitdatStr(4) & "_" & ":U+" & splitdatStr(5), splitdatStr(1), splitdatStr(2), splitdatStr(3), splitdatStr(4), splitdatStr(5), "", "")
                    x = x + 1      ' xを加算
                Next

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ' 変体仮名の分割
    Private Sub HentaiganaSplit()
        ' Same record and field separators as MJ601Split for the single MJIH00201 source; each
        ' record needs at least nine fields, mapped in the constructor's order, or the catch stops
        ' filling the array at that record.
        Try
            Dim objset As New MJIH00201()
            Dim strArray0_2 As String = objset.TextData
            ' Retカットをして、「/」で一括分割
            strArray0_2 = strArray0_2.Replace(vbCr, "")
            Dim splitStr() As String = strArray0_2.Split("/"c)

            ' Sized from the record count up front; a plain ReDim, so any earlier contents are
            ' dropped.
            ReDim arrayHentaigana(splitStr.Length - 1)

            For i As Integer = 0 To splitStr.Length - 1
                Dim splitdatStr() = splitStr(i).Split(","c)
                arrayHentaigana(i) = New Hentaigana(splitdatStr(0), splitdatStr(1), splitdatStr(2), splitdatStr(3), splitdatStr(4), splitdatStr(5), splitdatStr(6), splitdatStr(7), splitdatStr(8))
            Next


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ' 平仮名・片仮名の分割
    Private Sub HiraganaKatakanaSplit()
        ' Parses HK_01 the same way into three-field rows of ID, MJ name and Unicode text.
        Try
            Dim objset As New HK_01()
            Dim strArray0_2 As String = objset.TextData
            ' Retカットをして、「/」で一括分割
            strArray0_2 = strArray0_2.Replace(vbCr, "")
            Dim splitStr() As String = strArray0_2.Split("/"c)

            ReDim arrayHiraganaKatakana(splitStr.Length - 1)

            For i As Integer = 0 To splitStr.Length - 1
                Dim splitdatStr() = splitStr(i).Split(","c)
                arrayHiraganaKatakana(i) = New HiraganaKatakana(splitdatStr(0), splitdatStr(1), splitdatStr(2))
            Next


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region "MJStringConvert ''09.02.17"
    ''' <summary>
    ''' Reads tbMJString by text element, writes the "U+" forms to tbUCS and the MJ names to
    ''' tbMJNumber. The hex from TextElementToUCS picks the table: longer than five characters goes
    ''' straight to UCSToMJNumber, otherwise the numeric value chooses space, kana, hentaigana or
    ''' the main table. Unmatched main-table lookups become MJ999999, which MJNumberToUCS maps back
    ''' to code point 3013.
    ''' </summary>
    Private Sub MJStringConvert()
        Try
            ' ＭＪ文字をテキストボックスから取得
            Dim strMJ As String = tbMJString.Text

            '------------------------------------------------
            ' テキストボックスにUnicodeを出す変換を行う
            '------------------------------------------------
            ' MJ文字列をUnicodeに変換
            Dim encoding As Encoding = Encoding.Unicode
            ' Text elements keep surrogate pairs together and group a character with following
            ' combining marks or selectors, so one element can yield a string like "845B_E0100".
            Dim teEnumerator As System.Globalization.TextElementEnumerator = _
                System.Globalization.StringInfo.GetTextElementEnumerator(strMJ)



            ' 文字要素列挙体を先頭の文字要素の前に置く
            teEnumerator.Reset()

            Dim stUnicode As String = "" ' Unicode文字列

            Dim strUnicode As String = ""
            Dim strMJData As String = ""
            Dim strMJNumber As String = ""

            ReDim MJNum(19) ' MJ文字配列の大きさを指定
            intMJCount = 0

            ' 要素を反復して処理する
            Do While teEnumerator.MoveNext

                ' 列挙体を使用して文字を取得
                Dim text As String = teEnumerator.GetTextElement()

                'Unicodeで表示
                stUnicode = TextElementToUCS(text)

                ' Unicodeテキストボックスに表示する
                strUnicode &= ("U+" & stUnicode)


                '------------------------------------------------
                ' mjテキストボックスにMJ文字を出す変換を行う
                '------------------------------------------------

                ' U+5 を File_Strとして検索する
                If stUnicode.Length > 5 Then
                    '           MJ文字列を検索
                    ' 戻りはUnicode文字列（16進数）
                    strMJData = UCSToMJNumber(stUnicode)
                    ' An unmatched lookup yields "", replaced by MJ999999 so this character still
                    ' produces a name in tbMJNumber.
                    If strMJData = "" Then
                        strMJData = "MJ999999"
                    End If
                Else
                    ' 1バイトスペース、全角スペース
                    Dim StrSearch As Integer = System.Convert.ToInt32(stUnicode, 16)
                    ' Both the ASCII space and the ideographic space 3000 hex become a single
                    ' ASCII space rather than an MJ name, and that blank is what MJNumberConvert
                    ' later splits on to restore the word breaks.
                    If StrSearch = System.Convert.ToInt32("0020", 16) OrElse StrSearch = System.Convert.ToInt32("3000", 16) Then
                        Dim bytUnicode() As Byte = UnicodeByteData("0020")
                        strMJData = encoding.GetString(bytUnicode)
                    ElseIf StrSearch >= System.Convert.ToInt32("3040", 16) AndAlso StrSearch <= System.Convert.ToInt32("30FF", 16) Then
                        ' 平仮名・片仮名の変換
                        strMJData = HiraganaKatakanaToMJNumber(stUnicode)
                    ElseIf StrSearch >= System.Convert.ToInt32("1B000", 16) AndAlso StrSearch <= System.Convert.ToInt32("1B11F", 16) Then
                        ' 変体仮名の変換
                        strMJData = HentaiKanaToMJNumber(stUnicode)
                    Else
                        ' Everything outside the space, 3040 to 30FF kana and 1B000 to 1B11F
                        ' hentaigana cases, including five-digit code points, is searched in the
                        ' main table; the kana branches above leave "" when no row matches and add
                        ' nothing for that character.
                        strMJData = UCSToMJNumber(stUnicode)
                        If strMJData = "" Then
                            strMJData = "MJ999999"
                        End If
                    End If
                End If

                ' MJ文字テキストボックスに追加
                strMJNumber &= strMJData

                ' Only the first 20 pieces are kept in MJNum; strMJNumber still collects all of
                ' them.
                If intMJCount < 20 Then
                    MJNum(intMJCount) = strMJData
                    intMJCount += 1
                End If

            Loop

            ' UCSテキストボックスに表示
            tbUCS.Text = strUnicode
            ' MJテキストボックスに表示
            tbMJNumber.Text = strMJNumber


        Catch ex As Exception
            ' On an exception the text boxes keep their previous contents, because both are
            ' assigned only after the loop finishes.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ' MJ文字列からUnicode(UTF16)への変換
    Private Function TextElementToUCS(ByVal te As String) As String
        ' Encodes the element as UTF-16 little-endian bytes, turns each byte pair into a
        ' four-digit big-endian hex code unit, then merges surrogate pairs through SPToUnicode and
        ' joins the resulting code points with "_". For example 845B followed by the selector
        ' E0100 gives units 845B, DB40, DD00 and the result "845B_E0100", while a lone 5409 gives
        ' "5409". Returns "" after showing the message on failure.
        Try
            ' Unicodeコード(UTF16) いわゆるユニコード
            Dim encoding As Encoding = Encoding.Unicode

            ' 文字列からUCSに変換
            Dim bytUCS_Byte() As Byte = encoding.GetBytes(te)
            Dim stStr_H As String = ""

            Dim stStr_L As String = ""

            ' One slot more than the byte count, so the slot after the last code unit stays
            ' Nothing; in VB Nothing compares equal to "", which ends the While loop below.
            Dim bytMOD(-1) As String
            ReDim bytMOD(bytUCS_Byte.Length)

            Dim Count As Integer = 0  ' カウント

            ' UCSリトルエンディアン16進数(FFFF)に変換
            For i As Integer = 0 To bytUCS_Byte.Length - 2 Step 2
                ' 16進数

                stStr_H = "00" & System.Convert.ToString(bytUCS_Byte(i), 16).ToUpper
                ' The first byte of each pair is the low-order byte in little-endian order, so the
                ' unit is written as second byte then first; bytes 5B, 84 become "845B".
                stStr_L = "00" & System.Convert.ToString(bytUCS_Byte(i + 1), 16).ToUpper

                ' Padding with "00" and keeping the last two characters makes every byte exactly
                ' two hex digits, so 10 becomes "0A" rather than "A".
                stStr_H = stStr_H.Substring(stStr_H.Length - 2, 2)
                stStr_L = stStr_L.Substring(stStr_L.Length - 2, 2)

                ' ここでUnicodeをバイトデータからテキストデータへ変更
                bytMOD(Count) = stStr_L & stStr_H

                Count = Count + 1
            Next

            Dim tmpUnicode As String = ""
            Dim strLowSlipt As String = ""
            ' j walks the code units; a high surrogate consumes the following unit as well, so j
            ' advances twice for a pair.
            Dim j As Integer = 0

            ' partは16進のUnicode一文字分。
            While bytMOD(j) <> ""

                ' 16進数に変換
                Dim intUnicode As Integer = System.Convert.ToInt32(bytMOD(j), 16)

                ' 55296(D800)～56319(DBFF)の時はHigh Surrogates
                If (intUnicode > 55295 And intUnicode < 56320) Then
                    ' サロゲートペアの時
                    tmpUnicode = SPToUnicode(bytMOD(j), bytMOD(j + 1))

                    'Unicode + " "
                    strLowSlipt &= (tmpUnicode & " ")

                    ' Skips the low surrogate just merged into the code point.
                    j = j + 1
                Else
                    '16進数をUnicodeに変換
                    tmpUnicode = bytMOD(j)

                    'Unicode + " "
                    strLowSlipt &= (tmpUnicode & " ")
                End If
                j = j + 1
            End While
            ' Code points are space-separated while collecting and then joined with "_", which
            ' UCSToMJNumber uses to tell a selector sequence from a single code point.
            TextElementToUCS = strLowSlipt.Trim.Replace(" ", "_")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TextElementToUCS = ""
        End Try
    End Function

    ''' <summary>
    ''' Standard UTF-16 surrogate decoding, code point = 10000 hex + (high - D800 hex) * 400 hex +
    ''' (low - DC00 hex), with 65536, 1024, 55296 and 56320 as the decimal forms. For D842 and DF9F
    ''' this is 65536 + 66 * 1024 + 927 = 134047, returned as "20B9F" in upper-case hex without
    ''' padding. Returns "" if either part is not valid hex.
    ''' </summary>
    Private Function SPToUnicode(ByVal HS As String, ByVal LS As String) As String

        Try

            ' Unicode = &H10000 + (HS - &HD800) * &H400 + (LS - &HDC00)

            ' 16進数に変換
            Dim sydHS As Integer = System.Convert.ToInt32(HS, 16)
            Dim sydLS As Integer = System.Convert.ToInt32(LS, 16)

            Dim ten As Integer = 65536
            Dim tou As Integer = 1024

            SPToUnicode = System.Convert.ToString((ten + (sydHS - 55296) * tou + (sydLS - 56320)), 16).ToUpper()


        Catch
            SPToUnicode = ""

        End Try
    End Function

    ' UnicodeをMJ文字に
    Private Function UCSToMJNumber(ByVal strUCS As String) As String
        ' An underscore means a base code point plus selector, searched in the IVS column;
        ' anything else is searched in the UCS column. Returns "" when no row matches or the
        ' search fails.
        Try
            Dim strMJNumber As String = ""

            ' Unicodeか否かの判定
            If strUCS.IndexOf("_") < 0 Then
                ' MJ文字の変換
                strMJNumber = strUnicodeToMJ6Search_UCS(strUCS)
            Else
                strMJNumber = strUnicodeToMJ6Search_IVS(strUCS)
            End If

            UCSToMJNumber = strMJNumber

        Catch
            UCSToMJNumber = ""
        End Try
    End Function


    '入力されたUnicode文字に対応するMJ文字を検索して出力する  090120
    Private Function strUnicodeToMJ6Search_UCS(ByVal strUnicode As String) As String

        ' Scans every row and keeps the last match, so with duplicate code points the later row,
        ' from the later source or record, decides the MJ name.
        Try

            Dim wkMJ6 As String = ""

            Dim rsRetT As IEnumerable(Of MJDataMap) = From n In arrayMJMap _
                Where n.dicUCS = "U+" & strUnicode _
                Select n
            For Each n In rsRetT
                wkMJ6 = n.dicMJ
            Next

            'MJ番号を返す
            strUnicodeToMJ6Search_UCS = wkMJ6

        Catch
            strUnicodeToMJ6Search_UCS = ""
        End Try

    End Function
    '入力されたUnicode文字に対応するMJ文字を検索して出力する  090409
    Private Function strUnicodeToMJ6Search_IVS(ByVal strUnicode As String) As String

        ' Same last-match scan over the IVS column, comparing the whole "base_selector" string.
        Try

            Dim wkMJ6 As String = ""

            Dim rsRetT As IEnumerable(Of MJDataMap) = From n In arrayMJMap _
                Where n.dicIVS = strUnicode _
                Select n
            For Each n In rsRetT
                wkMJ6 = n.dicMJ
            Next

            'MJ番号を返す
            strUnicodeToMJ6Search_IVS = wkMJ6

        Catch
            strUnicodeToMJ6Search_IVS = ""
        End Try

    End Function

    ''' <summary>
    ''' Turns a hex code point back into UTF-16 little-endian bytes for Encoding.Unicode.GetString,
    ''' choosing the layout by digit count: four digits give one code unit, five or six give a
    ''' surrogate pair. Any other length leaves the one-byte array from ReDim(0), and non-hex input
    ''' fails in ToInt32 and returns an empty array.
    ''' </summary>
    Private Function UnicodeByteData(ByVal strUnicode As String) As Byte()
        Try
            Dim Unicode() As Byte
            ReDim Unicode(0)
            '戻り値
            Dim ret As Integer = System.Convert.ToInt32(strUnicode, 16)

            Dim intStr As Integer = strUnicode.Length

            Select Case intStr
                Case 4
                    Dim Hi As Integer = System.Convert.ToInt32(strUnicode.Substring(0, 2), 16)  ' 上位8桁
                    Dim Lo As Integer = System.Convert.ToInt32(strUnicode.Substring(2, 2), 16)  ' 下位8桁

                    ' Low byte first: "3013" gives bytes 13, 30.
                    Unicode = {System.Convert.ToByte(Lo), System.Convert.ToByte(Hi)}
                Case 5
                    Dim bun_ten As Integer = 65536
                    Dim bun_tou As Integer = 1024

                    ' Reverses SPToUnicode: for 20B9F, 134047 - 65536 = 68511 splits into 66 and
                    ' 927, giving D842 and DF9F and the bytes 42, D8, 9F, DF.
                    Dim bun_hi As Integer = System.Convert.ToInt32(System.Math.Floor((ret - bun_ten) / bun_tou))
                    Dim bun_low As Integer = (ret - bun_ten) Mod bun_tou

                    Dim Hi As Integer = bun_hi + 55296
                    Dim Low As Integer = bun_low + 56320

                    Dim HiH As Integer = Hi \ 256
                    Dim HiL As Integer = Hi Mod 256

                    Dim LowH As Integer = Low \ 256
                    Dim LowL As Integer = Low Mod 256

                    Unicode = {System.Convert.ToByte(HiL), System.Convert.ToByte(HiH), System.Convert.ToByte(LowL), System.Convert.ToByte(LowH)}
                ' Six digits go through the same arithmetic; code points up to 10FFFF hex still
                ' fit the pair layout.
                Case 6
                    Dim bun_ten As Integer = 65536
                    Dim bun_tou As Integer = 1024

                    Dim bun_hi As Integer = System.Convert.ToInt32(System.Math.Floor((ret - bun_ten) / bun_tou))
                    Dim bun_low As Integer = (ret - bun_ten) Mod bun_tou

                    Dim Hi As Integer = bun_hi + 55296
                    Dim Low As Integer = bun_low + 56320

                    Dim HiH As Integer = Hi \ 256
                    Dim HiL As Integer = Hi Mod 256

                    Dim LowH As Integer = Low \ 256
                    Dim LowL As Integer = Low Mod 256

                    Unicode = {System.Convert.ToByte(HiL), System.Convert.ToByte(HiH), System.Convert.ToByte(LowL), System.Convert.ToByte(LowH)}

            End Select

            UnicodeByteData = Unicode

        Catch
            UnicodeByteData = {}
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Prefixes "U+" and tests it as a substring of each dicUnicode with Like "*...*", keeping the
    ''' last matching row's MJ name, or "" when no row matches.
    ''' </summary>
    Private Function HiraganaKatakanaToMJNumber(ByVal strUnicode As String) As String
        Try
            Dim strUCS As String = "U+" & strUnicode
            Dim MJNum As String = ""

            Dim rsRetT As IEnumerable(Of HiraganaKatakana) = From n In arrayHiraganaKatakana _
                Where n.dicUnicode Like "*" & strUCS & "*" _
                Select n
            For Each n In rsRetT

                MJNum = n.dicMJ
            Next

            HiraganaKatakanaToMJNumber = MJNum

        Catch
            HiraganaKatakanaToMJNumber = ""
        End Try
    End Function

    ''' <summary>
    ''' Same substring match against the hentaigana table, used for code points 1B000 to 1B11F hex.
    ''' </summary>
    Private Function HentaiKanaToMJNumber(ByVal strUnicode As String) As String
        Try
            Dim strUCS As String = "U+" & strUnicode
            Dim MJNum As String = ""

            Dim rsRetT As IEnumerable(Of Hentaigana) = From n In arrayHentaigana _
                Where n.dicUnicode Like "*" & strUCS & "*" _
                Select n
            For Each n In rsRetT

                MJNum = n.dicMJ
            Next

            HentaiKanaToMJNumber = MJNum

        Catch
            HentaiKanaToMJNumber = ""
        End Try
    End Function

#Region "MJNumberConvert 09.02.18"
    ' 表示されたMJ文字を変換する
    Private Sub MJNumberConvert()
        ' Rebuilds the characters and "U+" text from tbMJNumber. Words are split on spaces, and
        ' each word on "M", so back-to-back names such as "MJ000001MJ000002" become "", "J000001",
        ' "J000002" with "M" restored. Each name goes through MJNumberToUCS and then UCSToString6
        ' on the hex after "U+". A space and U+0020 are inserted between words but not after the
        ' last, mirroring the blank MJStringConvert writes for spaces.
        Try
            ' ＭＪ文字をテキストボックスから取得
            Dim strMJArray() As String = tbMJNumber.Text.Split(" ")
            Dim intMJArrayCount As Integer = strMJArray.Length

            '------------------------------------------------
            ' テキストボックスにUnicodeを出す変換を行う
            '------------------------------------------------

            Dim stUnicode As String = ""
            Dim strMJ_UCS As String = ""
            Dim strUnicode As String = ""
            Dim stMJString As String = ""

            ReDim MJNum(19) ' MJ文字配列の大きさを指定
            intMJCount = 0
            ' 
            ' UCS
            For i As Integer = 0 To intMJArrayCount - 1
                ' MJをカット
                Dim strArryMJ() As String = strMJArray(i).Split("M")

                ' Starts at 1 because the text before the first "M" is dropped, so a word without
                ' any "M" contributes nothing.
                For j As Integer = 1 To strArryMJ.Length - 1
                    Dim MJNumb = "M" & strArryMJ(j)
                    ' MJをUCSへ
                    stUnicode = MJNumberToUCS(MJNumb)
                    ' UCSを文字へ
                    strMJ_UCS = UCSToString6(stUnicode.Substring(2))

                    ' Unicodeテキストボックスに追加
                    strUnicode &= stUnicode

                    ' 文字列テキストボックスに追加
                    stMJString &= strMJ_UCS

                    If intMJCount < 20 Then
                        MJNum(intMJCount) = MJNumb
                        intMJCount += 1
                    End If
                Next

                ' １バイトスペース
                If Not (i = (intMJArrayCount - 1)) Then


                    strUnicode &= "U+0020"
                    stMJString &= " "
                    ' The word break takes one MJNum slot as a blank, matching what
                    ' MJStringConvert stores for a space.
                    If intMJCount < 20 Then
                        MJNum(intMJCount) = " "
                        intMJCount += 1
                    End If
                End If
            Next
            ' 文字列テキストボックスに表示
            tbMJString.Text = stMJString
            ' UCSテキストボックスに表示
            tbUCS.Text = strUnicode

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Parses tbUCS such as "U+5409U+20B9F" by splitting on "U", which gives "", "+5409", "+20B9F";
    ''' each piece loses its "+" and is routed as in MJStringConvert, and the character is rebuilt
    ''' with UCSToString6. A selector piece such as "+845B_E0100" stays whole because hex digits
    ''' contain no "U".
    ''' </summary>
    Private Sub UCSConvert()
        Try
            ' UCSをテキストボックスから取得
            Dim strUCS As String = tbUCS.Text

            '------------------------------------------------
            ' テキストボックスに文字列を出す変換を行う
            '------------------------------------------------
            Dim encoding As Encoding = Encoding.Unicode

            Dim strMJ_Num As String = "" ' MJ文字図形名

            Dim UCS As String = ""
            Dim stMJString As String = ""
            Dim strMJNumber As String = ""
            Dim strMJ_UCS As String = ""

            ReDim MJNum(19) ' MJ文字配列の大きさを指定
            intMJCount = 0


            Dim strArry() As String = strUCS.Split("U")


            For i As Integer = 1 To strArry.Length - 1
                ' Substring(1) removes the "+" left by the split; an empty piece, as between "UU",
                ' throws here and ends the conversion through the catch.
                UCS = strArry(i).Substring(1)


                ' U+5 を File_Strとして検索する
                If UCS.Length > 5 Then
                    '           MJ文字列を検索
                    ' 戻りはUnicode文字列（16進数）
                    strMJ_Num = UCSToMJNumber(UCS)
                    If strMJ_Num = "" Then
                        strMJ_Num = "MJ999999"
                    End If
                    strMJ_UCS = UCSToString6(UCS)

                ElseIf UCS <> "" Then
                    ' 1バイトスペース、全角スペース
                    Dim UCS_rec As Integer = System.Convert.ToInt32(UCS, 16)

                    ' Spaces map to a blank in both the character text and the MJ text, so a later
                    ' MJNumberConvert splits the words at the same places.
                    If UCS_rec = System.Convert.ToInt32("0020", 16) OrElse UCS_rec = System.Convert.ToInt32("3000", 16) Then
                        Dim Unicode_Str() As Byte = UnicodeByteData("0020")

                        strMJ_UCS = encoding.GetString(Unicode_Str)
                        strMJ_Num = strMJ_UCS
                    ElseIf UCS_rec >= System.Convert.ToInt32("3040", 16) AndAlso UCS_rec <= System.Convert.ToInt32("30FF", 16) Then
                        strMJ_UCS = UCSToString6(UCS)
                        strMJ_Num = HiraganaKatakanaToMJNumber(UCS)
                    ElseIf UCS_rec >= System.Convert.ToInt32("1B000", 16) AndAlso UCS_rec <= System.Convert.ToInt32("1B11F", 16) Then
                        strMJ_UCS = UCSToString6(UCS)
                        strMJ_Num = HentaiKanaToMJNumber(UCS)

                    Else
                        strMJ_Num = UCSToMJNumber(UCS)
                        If strMJ_Num = "" Then
                            strMJ_Num = "MJ999999"
                        End If

                        strMJ_UCS = UCSToString6(UCS)
                    End If

                End If

                ' 文字列テキストボックスに追加
                stMJString &= strMJ_UCS
                ' MJテキストボックスに追加
                strMJNumber &= strMJ_Num

                If intMJCount < 20 Then
                    MJNum(intMJCount) = strMJ_Num
                    intMJCount += 1
                End If

            Next

            ' 文字列テキストボックスに表示
            tbMJString.Text = stMJString
            ' MJテキストボックスに表示
            tbMJNumber.Text = strMJNumber

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the digits after "MJ" as a decimal number and picks the table by range: 1 to 68101
    ''' main table, 90001 to 90299 hentaigana, 100000 to 100192 kana, 999999 the fixed code point
    ''' 3013, anything else the main table with "????" when unmatched. For "MJ000001", Substring(2)
    ''' gives "000001", the number 1. The result starts with "U+" even when a search finds nothing;
    ''' "" comes back only when the digits do not parse.
    ''' </summary>
    Private Function MJNumberToUCS(ByVal strMJNumber As String) As String
        Try
            Dim intMJNum As Integer = System.Convert.ToInt32(strMJNumber.Substring(2))

            Dim strUnicode As String = ""
            Dim wkUcs As String = ""
            Select Case intMJNum
                Case 1 To 68101
                    ' MJ文字の変換
                    strUnicode = MJ6ToUnicodeSearch(strMJNumber)
                    wkUcs &= "U+" & strUnicode
                Case 90001 To 90299
                    ' 変体仮名の変換
                    strUnicode = HentaiganaMJToUnicodeSearch(strMJNumber)
                    wkUcs &= "U+" & strUnicode
                Case 100000 To 100192
                    ' 平仮名・片仮名の変換
                    strUnicode = HiraganaKatakanaMJToUnicodeSearch(strMJNumber)
                    wkUcs &= "U+" & strUnicode
                Case 999999
                    ' 変換が定義されていない場合（Unicodeがない場合）
                    wkUcs &= "U+" & "3013"
                Case Else
                    ' MJ文字の変換
                    strUnicode = MJ6ToUnicodeSearch(strMJNumber)
                    ' Only this branch substitutes "????"; UnicodeByteData cannot parse it as hex,
                    ' so UCSToString6 adds no character for that name.
                    If strUnicode = "" Then
                        strUnicode = "????"
                    End If
                    wkUcs &= "U+" & strUnicode
            End Select

            MJNumberToUCS = wkUcs

        Catch
            MJNumberToUCS = ""
        End Try
    End Function


    ' MJ文字に対応するUnicodeを変換表から検索変体仮名  090208
    Private Function HentaiganaMJToUnicodeSearch(ByVal strMJ As String) As String

        ' Exact match on the MJ name; returns the last matching row's dicUnicode without its first
        ' two characters, or "" when nothing matches or that field is shorter than two characters.
        Try

            Dim wkUnicode As String = ""

            Dim rsRetT As IEnumerable(Of Hentaigana) = From n In arrayHentaigana _
                Where n.dicMJ = strMJ _
                Select n
            For Each n In rsRetT
                wkUnicode = n.dicUnicode.Substring(2)
            Next

            'Unicode番号を返す
            HentaiganaMJToUnicodeSearch = wkUnicode
        Catch
            HentaiganaMJToUnicodeSearch = ""
        End Try

    End Function

    ''' <summary>
    ''' Same exact match and two-character cut against the kana table, used for MJ numbers 100000 to
    ''' 100192.
    ''' </summary>
    Private Function HiraganaKatakanaMJToUnicodeSearch(ByVal strMJ As String) As String

        Try

            Dim wkUnicode As String = ""

            Dim rsRetT As IEnumerable(Of HiraganaKatakana) = From n In arrayHiraganaKatakana _
                Where n.dicMJ = strMJ _
                Select n
            For Each n In rsRetT

                wkUnicode = n.dicUnicode.Substring(2)
            Next

            'Unicode番号を返す
            HiraganaKatakanaMJToUnicodeSearch = wkUnicode
        Catch
            HiraganaKatakanaMJToUnicodeSearch = ""
        End Try

    End Function

    ' MJ文字に対応するUnicodeを変換表から検索（本文用）  090120
    Private Function MJ6ToUnicodeSearch(ByVal strMJ As String) As String

        ' Exact match on the MJ name; the UCS column wins over the IVS column, the UCS value loses
        ' its "U+" and the IVS value is returned as is, such as "845B_E0100", which UCSToString6
        ' splits on "_". With several matching rows the last decides, and a last row with both
        ' columns empty gives "".
        Try
            Dim wkUcs As String = ""

            Dim rsRetT As IEnumerable(Of MJDataMap) = From n In arrayMJMap _
                Where n.dicMJ = strMJ _
                Select n
            For Each n In rsRetT
                If n.dicUCS <> "" Then
                    wkUcs = n.dicUCS.Substring(2)
                ElseIf n.dicIVS <> "" Then
                    wkUcs = n.dicIVS

                Else
                    wkUcs = ""
                End If
            Next

            'Unicode番号を返す
            MJ6ToUnicodeSearch = wkUcs

        Catch
            MJ6ToUnicodeSearch = ""
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds text from hex code points joined by "_", passing each through UnicodeByteData and
    ''' Encoding.Unicode and concatenating, so "845B_E0100" yields the base character followed by
    ''' its selector. Empty input yields the character for code point 3013, the same one used for
    ''' MJ999999.
    ''' </summary>
    Private Function UCSToString6(ByVal teUCS As String) As String
        Try
            ' Unicodeコード(UTF16) いわゆるユニコード
            Dim encoding As Encoding = Encoding.Unicode
            Dim UCS As String = ""

            Dim strAyUCS() As String = teUCS.Split(Convert.ToChar("_"))

            For i As Integer = 0 To strAyUCS.Length - 1
                Dim Unicode_Str() As Byte = UnicodeByteData(strAyUCS(i))

                UCS += encoding.GetString(Unicode_Str)
            Next

            ' Checked after the loop so the empty case replaces whatever the single empty piece
            ' produced.
            If teUCS = "" Then
                Dim Unicode_Str() As Byte = UnicodeByteData("3013")
                UCS = encoding.GetString(Unicode_Str)
            End If


            UCSToString6 = UCS

        Catch
            UCSToString6 = ""
        End Try
    End Function
#End Region

#Region "テキストボックスクリア 090120"
    ''' <summary>
    ''' Clearing a box raises its TextChanged handler, which updates the matching convert button.
    ''' </summary>
    Private Sub btMJStringClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMJStringClear.Click
        Try
            tbMJString.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btUnicodeClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btUnicodeClear.Click
        Try
            tbUCS.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btMJNumberClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMJNumberClear.Click
        Try
            tbMJNumber.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Takes the text after the last "." as the extension, so a name without a dot compares whole,
    ''' and opens only xlsx, xls, xlsm or txt, starting a new visible Excel instance each time. It
    ''' sets xlApp, xlBook1 and xlSheet, which every later Excel handler relies on; other extensions
    ''' show a message and return False without starting Excel.
    ''' </summary>
    Private Function ExcelFileOpen(ByVal strFileName As String) As Boolean
        Try
            ' ファイル名の確認
            Dim blExcelOpen As Boolean = False

            Dim intTxit As Integer = strFileName.LastIndexOf(".")

            ' 拡張子が"."の後にある
            Dim Extension As String = strFileName.Substring(intTxit + 1)    '拡張子


            Select Case Extension

                Case "xlsx", "xls", "xlsm", "txt"
                    xlApp = New EXCEL.Application
                    xlApp.Visible = True

                    xlBook1 = xlApp.Workbooks.Open(strFileName)
                    xlSheet = xlBook1.ActiveSheet
                    blExcelOpen = True
                Case Else
                    System.Windows.Forms.MessageBox.Show("Excelファイル(xlsx,xlsm,xls)以外には対応していません。")
                    blExcelOpen = False
            End Select

            ExcelFileOpen = blExcelOpen

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ExcelFileOpen = False
        End Try

    End Function


    ''' <summary>
    ''' Asks whether to save xlBook1 before closing: Yes runs SaveFileDialogShow and keeps Excel
    ''' open if that returns False, No closes the book without saving, Cancel returns with
    ''' blExcelClose False. In the Yes and No cases Excel is then quit, xlApp released and blxlApp
    ''' cleared so Form1_Activated stops reading the selection.
    ''' </summary>
    Private Sub ExcelSaveFileDialog()

        Try


            ' セーブダイアログの表示（フォームを閉じる場合のみの処理に変更）
            ' 変更ボタンクリック⇒OK⇒テキストボックス上のファイル名及びフォルダーを保存ファイルとし、それ以外はその場所で上書きする

            Dim yesNoCancel As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show(xlBook1.Name + " を保存しますか？", "Excelブックの保存", MessageBoxButtons.YesNoCancel, _
                  MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)


            'Yes ならば、名前を付けてを保存する
            If yesNoCancel = System.Windows.Forms.DialogResult.Yes Then
                ' Set before the save so a successful save leaves it True; the caller reads it
                ' after this method returns.
                blExcelClose = True
                If SaveFileDialogShow() = False Then
                    blExcelClose = False
                    Exit Sub
                End If
                'No ならば、保存しないで閉じる
            ElseIf yesNoCancel = System.Windows.Forms.DialogResult.No Then
                xlBook1.Close(False)
                blExcelClose = True
                'Cancel ならば、何もしないでフォームにもどる
            ElseIf yesNoCancel = System.Windows.Forms.DialogResult.Cancel Then
                blExcelClose = False
                Exit Sub
            End If

            If Not xlApp Is Nothing Then
                xlApp.Quit()
                xlApp = Nothing
                blxlApp = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "[閉じる] エラー")
        End Try


    End Sub

    ''' <summary>
    ''' Shows SaveFileDialog1 prefilled with the workbook name and saves xlBook1 in the format
    ''' matching the chosen extension: xlsx as Open XML, xlsm as macro-enabled, xls as Excel 8 and
    ''' txt as Unicode text. Returns True only after one of those SaveAs calls; another extension
    ''' shows a notice and returns False, and cancelling the dialog also returns False, leaving the
    ''' workbook open.
    ''' </summary>
    Private Function SaveFileDialogShow() As Boolean

        Try

            Dim blFileSv As Boolean = False

            Dim SfD As SaveFileDialog = SaveFileDialog1

            SfD.FileName = xlBook1.Name

            SfD.Filter = "Excelファイル (*.xlsx;*.xlsm;*.xls)|*.xlsx;*.xlsm;*.xls"
            SfD.FilterIndex = 0
            SfD.Title = "名前を付けて保存"

            SfD.RestoreDirectory = True

            SfD.OverwritePrompt = True
            SfD.CheckPathExists = True

            SfD.CheckFileExists = False


            If SfD.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' ファイル名を保持
                strFileName = SfD.FileName

                ' 最後の"."の後ろを拡張子とします。
                Dim intTxit As Integer = strFileName.LastIndexOf(".")
                ' Same rule as ExcelFileOpen: the text after the last "." is the extension.
                Dim Extension As String = strFileName.Substring(intTxit + 1)
                ' The dialog has already asked about overwriting, and with DisplayAlerts off
                ' SaveAs replaces an existing file without Excel asking again.
                xlApp.DisplayAlerts = False

                Select Case Extension

                    Case "xlsx"
                        xlBook1.SaveAs(SfD.FileName, EXCEL.XlFileFormat.xlOpenXMLWorkbook)
                        blFileSv = True
                    Case "xlsm"
                        xlBook1.SaveAs(SfD.FileName, EXCEL.XlFileFormat.xlOpenXMLWorkbookMacroEnabled)
                        blFileSv = True
                    Case "xls"
                        xlBook1.SaveAs(SfD.FileName, EXCEL.XlFileFormat.xlExcel8)
                        blFileSv = True
                    Case "txt"
                        xlBook1.SaveAs(SfD.FileName, EXCEL.XlFileFormat.xlUnicodeText)
                        blFileSv = True
                    Case Else
                        System.Windows.Forms.MessageBox.Show("拡張子を変えて保存するような場合には、" & vbNewLine & "[閉じる]をクリックする前にWordの機能で保存してください。",
                                        "Wordファイルの保存", MessageBoxButtons.OK, MessageBoxIcon.Information,
                                        MessageBoxDefaultButton.Button1)
                        blFileSv = False
                End Select

            Else
                blFileSv = False

            End If

            SfD = Nothing
            SaveFileDialogShow = blFileSv
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            SaveFileDialogShow = False
        End Try

    End Function

    ' MJ文字列の入っているセルをチェック(文字列をチェック)
    Private Function ExcelTextCheck() As String
        ' Classifies the top-left cell of the current selection: empty gives "データなし", leading "U+"
        ' gives "Unicode", leading "MJ" gives "MJNumber", anything else "名前等文字列", and "判定エラー" when
        ' an Excel call fails. It also refreshes xlSheet and xlRange from the workbook.
        Try

            xlSheet = xlBook1.ActiveSheet
            Dim ReadText As String = ""

            With xlSheet

                xlRange = xlApp.Selection    '選択セル     ※選択したセルのカーソルを取得する方法
                Dim intRow As Integer = xlRange.Row             '選択行番号
                Dim intCols As Integer = xlRange.Column         '選択列番号

                If .Cells(intRow, intCols).Value() Is Nothing Then
                    ReadText = "データなし"
                Else
                    ' １行データ記入
                    ' String型に変換 
                    Dim ReadStr As String = .Cells(intRow, intCols).Value().ToString()
                    If ReadStr.IndexOf("U+") = 0 Then
                        ReadText = "Unicode"
                    ElseIf ReadStr.IndexOf("MJ") = 0 Then
                        ReadText = "MJNumber"
                    Else
                        ReadText = "名前等文字列"
                    End If
                End If
            End With

            ExcelTextCheck = ReadText

        Catch
            ExcelTextCheck = "判定エラー"
        End Try


    End Function

    ''' <summary>
    ''' Classification used by the continuous run, with an extra "UTF8Num" kind: other text is split
    ''' on spaces, a piece whose length is not a multiple of three ends the scan as "名前等文字列", and
    ''' otherwise the last piece decides, "UTF8Num" when its checked UTF-8 bytes are all below 7F
    ''' hex. "227 129 130" gives "UTF8Num"; a two-character name gives "名前等文字列". An empty cell shows
    ''' a notice, which reports where a run stopped.
    ''' </summary>
    Private Function ExcelTextCheck_2() As String
        Try

            xlSheet = xlBook1.ActiveSheet
            Dim ReadText As String = ""

            With xlSheet

                xlRange = xlApp.Selection    '選択セル     ※選択したセルのカーソルを取得する方法
                Dim intRow As Integer = xlRange.Row             '選択行番号
                Dim intCols As Integer = xlRange.Column         '選択列番号

                If .Cells(intRow, intCols).Value() Is Nothing Then
                    ReadText = "データなし"
                    MessageBox.Show("変換するデータがありません。終了します。" & " : " & intRow.ToString & " 行", "データなし")
                    ExcelTextCheck_2 = ReadText
                    Exit Function
                Else
                    Dim ReadStr As String = .Cells(intRow, intCols).Value().ToString()

                    If ReadStr.IndexOf("U+") = 0 Then
                        ReadText = "Unicode"
                    ElseIf ReadStr.IndexOf("MJ") = 0 Then
                        ReadText = "MJNumber"
                    Else
                        Dim ReadString() As String = ReadStr.Split(" ")

                        ' 全てが3の倍数の場合→UTF8Numのバイト数
                        ' 一文字でも3の倍数でない→名前等文字列
                        Dim blNum As Boolean = False

                        For i As Integer = 0 To ReadString.Length - 1
                            If ReadString(i).Length Mod 3 <> 0 Then
                                blNum = True
                                ReadText = "名前等文字列"
                                Exit For
                            Else
                                'UNICODE文字列をバイト配列に変換します。
                                Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(ReadString(i))

                                For j As Integer = 0 To ReadString(i).Length - 1
                                    ' UTF8に変換
                                    Dim intStr As Integer = bytes(j)

                                    ' A byte below 7F hex is plain ASCII, so any multi-byte UTF-8
                                    ' character fails this test.
                                    If intStr < &H7F Then
                                        blNum = False
                                    Else
                                        blNum = True
                                        Exit For
                                    End If
                                Next
                                If blNum = False Then
                                    ReadText = "UTF8Num"
                                Else
                                    ReadText = "名前等文字列"
                                End If
                            End If
                        Next
                    End If
                End If

            End With

            ExcelTextCheck_2 = ReadText

        Catch
            ExcelTextCheck_2 = "判定エラー"
        End Try


    End Function

    ''' <summary>
    ''' Converts the selected cell once, choosing the routine from ExcelTextCheck; an empty cell
    ''' only moves the selection down with a notice, and each convert routine moves it down itself,
    ''' so repeated clicks walk down a column.
    ''' </summary>
    Private Sub btExcelMJConvert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcelMJConvert.Click
        Try

            ' 文字列をチェック
            Dim dicCheck As String = ExcelTextCheck()
            Select Case dicCheck
                Case "データなし"
                    SelectNextRow()
                Case "名前等文字列"
                    '　変換
                    Excel_MJStringConvert()
                    blImage = True
                Case "MJNumber"
                    ' 変換
                    Excel_MJNumberConvert()
                    blImage = True
                Case "Unicode"
                    ' 変換
                    Excel_UCSConvert()
                    blImage = True
                Case "判定エラー"
                    ' 何も行わない
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ' 次のセルへ
    Private Sub SelectNextRow()
        ' Shows the selected address and moves the selection one row down in the same column
        ' without writing anything.
        Try
            xlSheet = xlBook1.ActiveSheet
            With xlSheet

                xlRange = xlApp.Selection    '選択セル     ※選択したセルのカーソルを取得する方法
                Dim adds As String = xlRange.Address(, , EXCEL.XlReferenceStyle.xlA1)
                ' "$B$3" splits on "$" into "", "B", "3"; piece 1 is the column letter and piece 2
                ' the row number, so the label reads "B3".
                Dim strAdrsCol As String = Split(adds, "$")(2)
                Dim strAdrsRow As String = Split(adds, "$")(1)
                lbSelectRange.Text = strAdrsRow & strAdrsCol

                Dim intRow As Integer = xlRange.Row             '選択行番号
                Dim intCols As Integer = xlRange.Column         '選択列番号

                MessageBox.Show("変換するデータがありません。" & " : " & "セル　" & strAdrsRow & strAdrsCol & vbCrLf & "選択セルを次の行に移します。", "変換")
                .Cells(intRow + 1, intCols).Select()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region "Excel MJString 変換"
    ' MJ文字列をUnicode・MJNumberへ変換
    Private Sub Excel_MJStringConvert()
        ' Cell version of MJStringConvert: MJ names go one column right, "U+" text two columns
        ' right, and one "外" per character without an MJ match three columns right, written only
        ' when there was at least one, so otherwise that cell keeps its old value. The selection
        ' then moves down one row, including after an empty cell.
        Try

            xlSheet = xlBook1.ActiveSheet

            With xlSheet

                xlRange = xlApp.Selection    '選択セル     ※選択したセルのカーソルを取得する方法
                Dim intRow As Integer = xlRange.Row             '選択行番号
                Dim intCols As Integer = xlRange.Column         '選択列番号

                Dim adds As String = xlRange.Address(, , EXCEL.XlReferenceStyle.xlA1)
                Dim strAdrsCol As String = Split(adds, "$")(2)
                Dim strAdrsRow As String = Split(adds, "$")(1)
                lbSelectRange.Text = strAdrsRow & strAdrsCol


                ' 下のセルでモンダイがおきます。
                If .Cells(intRow, intCols).Value() Is Nothing Then
                    MessageBox.Show("変換するデータがありません。" & " : " & intRow.ToString & " 行", "変換")
                Else

                    ' １行データ記入
                    ' String型に変換 
                    Dim ReadStr As String = .Cells(intRow, intCols).Value().ToString()


                    ' 変換を行う


                    ' ＭＪ文字をセルから取得
                    Dim strMJ As String = ReadStr

                    ' MJ文字列をUnicodeに変換
                    Dim encoding As Encoding = Encoding.Unicode
                    Dim teEnumerator As System.Globalization.TextElementEnumerator = _
                        System.Globalization.StringInfo.GetTextElementEnumerator(strMJ)

                    ' 文字要素列挙体を先頭の文字要素の前に置く
                    teEnumerator.Reset()

                    Dim stUnicode As String = "" ' Unicode文字列

                    Dim strUnicode As String = ""
                    Dim strMJData As String = ""
                    Dim strMJNumber As String = ""
                    Dim strFMJ As String = ""
                    Dim blFMJ As Boolean = False

                    ReDim MJNum(19) ' MJ文字配列の大きさを指定
                    intMJCount = 0

                    ' 要素を反復して処理する
                    Do While teEnumerator.MoveNext

                        ' 列挙体を使用して文字を取得
                        Dim text As String = teEnumerator.GetTextElement()

                        'Unicodeで表示
                        stUnicode = TextElementToUCS(text)

                        ' Unicodeを追加
                        strUnicode &= ("U+" & stUnicode)


                        '------------------------------------------------
                        ' MJ文字を出す変換を行う
                        '------------------------------------------------

                        ' U+5 を File_Strとして検索する

                        If stUnicode.Length > 5 Then
                            '           MJ文字列を検索
                            ' 戻りはUnicode文字列（16進数）
                            strMJData = UCSToMJNumber(stUnicode)
                            If strMJData = "" Then
                                strMJData = "MJ999999"
                                ' One mark per unmatched character, so two unmatched characters
                                ' give "外外"; kana and hentaigana lookups that find nothing add no
                                ' mark.
                                strFMJ &= "外"
                                blFMJ = True
                            End If
                        Else
                            ' 1バイトスペース、全角スペース
                            Dim StrSearch As Integer = System.Convert.ToInt32(stUnicode, 16)
                            If StrSearch = System.Convert.ToInt32("0020", 16) OrElse StrSearch = System.Convert.ToInt32("3000", 16) Then
                                Dim bytUnicode() As Byte = UnicodeByteData("0020")
                                strMJData = encoding.GetString(bytUnicode)
                            ElseIf StrSearch >= System.Convert.ToInt32("3040", 16) AndAlso StrSearch <= System.Convert.ToInt32("30FF", 16) Then
                                ' 平仮名・片仮名の変換
                                strMJData = HiraganaKatakanaToMJNumber(stUnicode)
                            ElseIf StrSearch >= System.Convert.ToInt32("1B000", 16) AndAlso StrSearch <= System.Convert.ToInt32("1B11F", 16) Then
                                ' 変体仮名の変換
                                strMJData = HentaiKanaToMJNumber(stUnicode)
                            Else
                                strMJData = UCSToMJNumber(stUnicode)
                                If strMJData = "" Then
                                    strMJData = "MJ999999"
                                    strFMJ &= "外"
                                    blFMJ = True
                                End If
                            End If
                        End If

                        ' MJ文字を追加
                        strMJNumber &= strMJData

                        If intMJCount < 20 Then
                            MJNum(intMJCount) = strMJData
                            intMJCount += 1
                        End If

                    Loop

                    ' 2つ右へ Unicode,MJNumberと右に1つあくため
                    .Cells(intRow, intCols + 2).Value() = strUnicode
                    .Cells(intRow, intCols + 1).Value() = strMJNumber
                    If blFMJ = True Then
                        .Cells(intRow, intCols + 3).Value() = strFMJ
                        blFMJ = False
                    End If
                End If
                ' 選択位置を下に移す
                .Cells(intRow + 1, intCols).Select()
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "Excel MJNumber 変換"
    ''' <summary>
    ''' Cell version of MJNumberConvert: the rebuilt characters go one column left and the "U+" text
    ''' one column right, fitting a row laid out as characters, MJ names, Unicode. An empty cell
    ''' exits with a notice without moving the selection. With the selection in column A the left
    ''' write fails, the catch shows the message and the selection stays, which also ends a
    ''' continuous run.
    ''' </summary>
    Private Sub Excel_MJNumberConvert()
        Try
            xlSheet = xlBook1.ActiveSheet

            With xlSheet

                xlRange = xlApp.Selection    '選択セル     ※選択したセルのカーソルを取得する方法
                Dim intRow As Integer = xlRange.Row             '選択行番号
                Dim intCols As Integer = xlRange.Column         '選択列番号

                Dim adds As String = xlRange.Address(, , EXCEL.XlReferenceStyle.xlA1)
                Dim strAdrsCol As String = Split(adds, "$")(2)
                Dim strAdrsRow As String = Split(adds, "$")(1)
                lbSelectRange.Text = strAdrsRow & strAdrsCol

                ' 下のセルでモンダイがおきます。
                If .Cells(intRow, intCols).Value() Is Nothing Then
                    MessageBox.Show("変換するデータがありません。終了します。" & " : " & intRow.ToString & " 行", "データなし")
                    Exit Sub
                Else

                    ' １行データ記入
                    ' String型に変換 
                    Dim ReadStr As String = .Cells(intRow, intCols).Value().ToString()


                    ' 変換を行う

                    ' ＭＪ文字をセルから取得
                    Dim strMJArray() As String = ReadStr.Split(" ")
                    Dim intMJArrayCount As Integer = strMJArray.Length

                    '------------------------------------------------
                    ' Unicodeを出す変換を行う
                    '------------------------------------------------

                    Dim stUnicode As String = ""
                    Dim strMJ_UCS As String = ""
                    Dim strUnicode As String = ""
                    Dim stMJString As String = ""

                    ReDim MJNum(19) ' MJ文字配列の大きさを指定
                    intMJCount = 0
                    ' 
                    ' UCS
                    For i As Integer = 0 To intMJArrayCount - 1
                        ' MJをカット
                        Dim strArryMJ() As String = strMJArray(i).Split("M")

                        For j As Integer = 1 To strArryMJ.Length - 1
                            Dim MJNumb = "M" & strArryMJ(j)
                            ' MJをUCSへ
                            stUnicode = MJNumberToUCS(MJNumb)
                            ' UCSを文字へ
                            strMJ_UCS = UCSToString6(stUnicode.Substring(2))

                            ' Unicodeを追加
                            strUnicode &= stUnicode

                            ' 文字列を追加
                            stMJString &= strMJ_UCS

                            If intMJCount < 20 Then
                                MJNum(intMJCount) = MJNumb
                                intMJCount += 1
                            End If
                        Next

                        ' １バイトスペース
                        If Not (i = (intMJArrayCount - 1)) Then

                            strUnicode &= "U+0020"
                            stMJString &= " "
                            If intMJCount < 20 Then
                                MJNum(intMJCount) = " "
                                intMJCount += 1
                            End If
                        End If
                    Next
                    ' 1つ左へ 文字列用の座標
                    .Cells(intRow, intCols - 1).Value() = stMJString
                    ' 1つ右へ Unicode用の座標
                    .Cells(intRow, intCols + 1).Value() = strUnicode
                End If
                .Cells(intRow + 1, intCols).Select()
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cell version of UCSConvert: the characters go two columns left and the MJ names one column
    ''' left, so the Unicode cell must be in column C or further right for both writes to succeed.
    ''' An empty cell exits without moving the selection.
    ''' </summary>
    Private Sub Excel_UCSConvert()
        Try

            xlSheet = xlBook1.ActiveSheet

            With xlSheet

                xlRange = xlApp.Selection    '選択セル     ※選択したセルのカーソルを取得する方法
                Dim intRow As Integer = xlRange.Row             '選択行番号
                Dim intCols As Integer = xlRange.Column         '選択列番号

                Dim adds As String = xlRange.Address(, , EXCEL.XlReferenceStyle.xlA1)
                Dim strAdrsCol As String = Split(adds, "$")(2)
                Dim strAdrsRow As String = Split(adds, "$")(1)
                lbSelectRange.Text = strAdrsRow & strAdrsCol

                ' 下のセルでモンダイがおきます。
                If .Cells(intRow, intCols).Value() Is Nothing Then
                    MessageBox.Show("変換するデータがありません。終了します。" & " : " & intRow.ToString & " 行", "データなし")
                    Exit Sub
                Else

                    ' １行データ記入
                    ' String型に変換 
                    Dim ReadStr As String = .Cells(intRow, intCols).Value().ToString()

                    ' UCSをセルから取得
                    Dim strUCS As String = ReadStr

                    Dim encoding As Encoding = Encoding.Unicode

                    Dim strMJ_Num As String = "" ' MJ文字図形名

                    Dim UCS As String = ""
                    Dim stMJString As String = ""
                    Dim strMJNumber As String = ""
                    Dim strMJ_UCS As String = ""

                    ReDim MJNum(19) ' MJ文字配列の大きさを指定
                    intMJCount = 0


                    Dim strArry() As String = strUCS.Split("U")


                    For i As Integer = 1 To strArry.Length - 1
                        ' Each piece after a "U" loses its "+" and is routed by length and value
                        ' as in UCSConvert.
                        UCS = strArry(i).Substring(1)


                        ' U+5 を File_Strとして検索する
                        If UCS.Length > 5 Then
                            '           MJ文字列を検索
                            ' 戻りはUnicode文字列（16進数）
                            strMJ_Num = UCSToMJNumber(UCS)
                            If strMJ_Num = "" Then
                                strMJ_Num = "MJ999999"
                            End If
                            strMJ_UCS = UCSToString6(UCS)

                        Else
                            ' 1バイトスペース、全角スペース
                            Dim UCS_rec As Integer = System.Convert.ToInt32(UCS, 16)
                            If UCS_rec = System.Convert.ToInt32("0020", 16) OrElse UCS_rec = System.Convert.ToInt32("3000", 16) Then
                                Dim Unicode_Str() As Byte = UnicodeByteData("0020")

                                strMJ_UCS = encoding.GetString(Unicode_Str)
                                strMJ_Num = strMJ_UCS
                            ElseIf UCS_rec >= System.Convert.ToInt32("3040", 16) AndAlso UCS_rec <= System.Convert.ToInt32("30FF", 16) Then
                                strMJ_UCS = UCSToString6(UCS)
                                strMJ_Num = HiraganaKatakanaToMJNumber(UCS)
                            ElseIf UCS_rec >= System.Convert.ToInt32("1B000", 16) AndAlso UCS_rec <= System.Convert.ToInt32("1B11F", 16) Then
                                strMJ_UCS = UCSToString6(UCS)
                                strMJ_Num = HentaiKanaToMJNumber(UCS)
                            Else
                                strMJ_Num = UCSToMJNumber(UCS)
                                If strMJ_Num = "" Then
                                    strMJ_Num = "MJ999999"
                                End If
                                strMJ_UCS = UCSToString6(UCS)
                            End If
                        End If

                        ' 文字列を追加
                        stMJString &= strMJ_UCS
                        ' MJ文字図形名を追加
                        strMJNumber &= strMJ_Num

                        If intMJCount < 20 Then
                            MJNum(intMJCount) = strMJ_Num
                            intMJCount += 1
                        End If

                    Next

                    '2つ左へ　対象元がUnicodeのため、左の2つをStringとMJNumber
                    .Cells(intRow, intCols - 2).Value() = stMJString
                    '1つ左にMJNumber
                    .Cells(intRow, intCols - 1).Value() = strMJNumber
                End If
                ' 選択位置を下に移す
                .Cells(intRow + 1, intCols).Select()
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "Excel 連続変換"
    ' 選択セルから下へ、同じ種類のデータが続く間 変換する
    Private Sub Excel_MJStringConvert_Continue()
        ' Each wrapper passes the kind that ExcelTextCheck_2 must keep reporting and the
        ' single-cell routine to repeat.
        ExcelConvert_Continue("名前等文字列", AddressOf Excel_MJStringConvert)
    End Sub

    Private Sub Excel_MJNumberConvert_Continue()
        ExcelConvert_Continue("MJNumber", AddressOf Excel_MJNumberConvert)
    End Sub

    Private Sub Excel_UCSConvert_Continue()
        ExcelConvert_Continue("Unicode", AddressOf Excel_UCSConvert)
    End Sub

    ' 選択セルの種類が変わるか、空白になるまで変換を繰り返す（変換で選択位置が下に移らなければ終了）
    Private Sub ExcelConvert_Continue(ByVal strKind As String, ByVal ConvertCell As Action)
        ' Repeats ConvertCell while the selected cell keeps the given kind. ExcelTextCheck_2 in
        ' the loop condition refreshes xlRange, so the row read right after it is the cell about
        ' to be converted; if the selection has not moved after ConvertCell, as when a routine
        ' exits early or fails before selecting the next row, the loop stops instead of converting
        ' the same cell again. An empty cell or another kind, including "UTF8Num", ends the run.
        Try
            Do While ExcelTextCheck_2() = strKind
                Dim intRow As Integer = xlRange.Row
                ConvertCell()
                If xlApp.Selection.Row = intRow Then Exit Do
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "ボタンの動き ''09.02.12"

    ''' <summary>
    ''' Checked shows the full form at intWidth by intHeight, unchecked the short intExcelHeight
    ''' layout; the open and close handlers set Checked, which also runs this.
    ''' </summary>
    Private Sub cbFormSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFormSize.CheckedChanged
        Try
            If cbFormSize.Checked = True Then
                Me.Size = New Size(intWidth, intHeight)
            Else
                Me.Size = New Size(intWidth, intExcelHeight)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the run kind with ExcelTextCheck, then ExcelConvert_Continue re-checks each cell with
    ''' ExcelTextCheck_2; a cell such as "123" is "名前等文字列" to the first check but "UTF8Num" to the
    ''' second, so such a run ends before converting anything.
    ''' </summary>
    Private Sub btExcelMJConvertContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcelMJConvertContinue.Click
        Try
            ' 文字列をチェック
            Dim dicCheck As String = ExcelTextCheck()
            Select Case dicCheck
                Case "データなし"
                    MessageBox.Show("空白のセルが選択されています。" & vbCrLf & " データのあるセルを選択して実行してください。", "連続変換")
                Case "名前等文字列"
                    '　変換
                    Excel_MJStringConvert_Continue()
                Case "MJNumber"
                    ' 変換
                    Excel_MJNumberConvert_Continue()
                Case "Unicode"
                    ' 変換
                    Excel_UCSConvert_Continue()
                Case "判定エラー"
                    ' 何も行わない
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

#Region "変換実行ボタン ''09.02.12"

    ' MJ文字を変換する
    ' MJ文字をテキストボックスから取得
    ' MJ文字を区切る
    ' MJ文字を取得
    Private Sub btMJStringConvert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMJStringConvert.Click
        Try
            ' MJStringConvert catches and reports its own errors, so this outer catch sees only
            ' what escapes it.
            MJStringConvert()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#Region "MJ文字図形名・UCS変換 ''09.02.16"
    ' MJ文字図形名、UCSを変換する
    ' テキストボックス上の文字を確認する
    ' MJNumebrの場合は
    'MJ文字図形名の正しい数字かを確認
    'UCSへ変換処理
    ' UCSの場合
    'MJ文字図形名へ変換処理

    Private Sub btMJNumberUCSConvert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMJNumberUCSConvert.Click
        ' tbMJNumber takes precedence: when it has text it must start with "MJ" and is converted
        ' even if tbUCS also has text; tbUCS is used only when tbMJNumber is empty and must start
        ' with "U+". Only the prefix is checked before converting.
        Try
            ' 入力されているテキストボックスから判定する
            Dim teMJNumber As String = Me.tbMJNumber.Text
            Dim teUCS As String = Me.tbUCS.Text


            If teMJNumber <> "" Then
                If teMJNumber.IndexOf("MJ") = 0 Then
                    MJNumberConvert()
                Else
                    MessageBox.Show("「MJ文字図形名」に誤りがあります。修正してください。", "MJ文字図形名 変換")
                    Exit Sub
                End If
            ElseIf teUCS <> "" Then
                If teUCS.IndexOf("U+") = 0 Then
                    UCSConvert()
                Else
                    MessageBox.Show("「UCS」に誤りがあります。修正してください。", "UCS 変換")
                    Exit Sub
                End If
            Else
                MessageBox.Show("データを入力されていません。", "MJ文字図形名・UCS 変換")
                Exit Sub
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region 

#End Region

#Region "文字内容のチェックを行う 09.01.13"
    ''' <summary>
    ''' Shows one message box per text element with its "U+" form from TextElementToUCS, so a string
    ''' of three elements shows three boxes in order.
    ''' </summary>
    Private Sub TextCheck(ByVal strS As String)

        Try

            Dim teEnumerator As System.Globalization.TextElementEnumerator = _
                System.Globalization.StringInfo.GetTextElementEnumerator(strS)


            ' 文字要素列挙体を先頭の文字要素の前に置く
            teEnumerator.Reset()

            ' 要素を反復して処理する
            While teEnumerator.MoveNext()

                Dim stUnicode As String = "" ' Unicode文字列 
                Dim stMJString As String = ""


                ' 列挙体を使用して文字を取得する
                Dim text As String = teEnumerator.GetTextElement()

                'Unicodeで表示
                stUnicode = TextElementToUCS(text)


                ' Unicodeを表示
                MessageBox.Show(stMJString & "U+" & stUnicode)

            End While

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

    ' Formがアクティブに　（別のアプリにいき戻った時の処理）
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' When the form regains focus with a workbook open, re-reads the selection in Excel so
        ' lbSelectRange shows the cell picked there, such as "B3".
        Try
            ' Excelファイルが開かれている時に表示する
            If blxlApp = True Then
                If strFileName <> "" Then
                    ' xlsheetに選択されているシートをセットする
                    xlSheet = xlBook1.ActiveSheet

                    With xlSheet

                        xlRange = xlApp.Selection    '選択セル

                        Dim adds As String = xlRange.Address(, , EXCEL.XlReferenceStyle.xlA1)
                        Dim strAdrsCol As String = Split(adds, "$")(2)
                        Dim strAdrsRow As String = Split(adds, "$")(1)
                        lbSelectRange.Text = strAdrsRow & strAdrsCol


                    End With
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ' MJ文字列の入力を判断する
    Private Sub tbMJString_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbMJString.TextChanged
        ' btMJStringConvert is usable only while tbMJString has text.
        Try
            If tbMJString.Text <> "" Then
                btMJStringConvert.Enabled = True
            Else
                btMJStringConvert.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub tbMJNumber_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbMJNumber.TextChanged
        ' The MJ/UCS button stays enabled while either tbMJNumber or tbUCS has text;
        ' tbUCS_TextChanged applies the same rule from the other side.
        Try
            If tbMJNumber.Text <> "" Then
                btMJNumberUCSConvert.Enabled = True
            Else
                If tbUCS.Text = "" Then
                    btMJNumberUCSConvert.Enabled = False
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub tbUCS_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbUCS.TextChanged
        Try
            If tbUCS.Text <> "" Then
                btMJNumberUCSConvert.Enabled = True
            Else
                If tbMJNumber.Text = "" Then
                    btMJNumberUCSConvert.Enabled = False
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ' バージョン情報のリンク
    Private Sub llbVersion_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbVersion.LinkClicked
        Try
            frmVersion.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ' 終了
    Private Sub btAppExit_Click(sender As Object, e As EventArgs) Handles btAppExit.Click
        ' xlApp can still be set here, for example when Workbooks.Open failed after ExcelFileOpen
        ' had started Excel, so it is quit before the application ends.
        Try
            ' Excelアプリケーションの後始末をする
            If Not xlApp Is Nothing Then
                xlApp.Quit()
            End If

            Application.Exit()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


#Region "変更　09.01.20"
    ' Excelファイルを開く
    Private Sub btExcelOpenFileDialog_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcelOpenFileDialog.Click
        ' Lets the user pick a workbook, keeps its path and folder, opens it with ExcelFileOpen
        ' and switches to the short Excel layout: open is disabled, close and the two convert
        ' buttons are enabled, and exit stays off until the workbook is closed through
        ' ExcelSaveFileDialog. The label then shows the current cell, such as "B3".
        Try

            With OpenFileDialog1

                'はじめのファイル名を指定する
                .FileName = ""

                'ファイルの種類フィルタを指定する
                .Filter = "Excelファイル (*.xlsx;*.xlsm;*.xls)|*.xlsx;*.xlsm;*.xls"

                '[ファイルの種類]をデフォルト(最初)に設定する
                .FilterIndex = 0

                .Title = "開くファイルを選択してください"

                'ダイアログボックスを閉じる前に現在のディレクトリを復元する
                .RestoreDirectory = True

                'ダイアログを表示する
                If (.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    ' ファイル名を保持
                    strFileName = OpenFileDialog1.FileName

                    ' フォルダーを保持
                    Dim Txit As Integer = strFileName.LastIndexOf("\")
                    ' Everything up to and including the last backslash; with no backslash Txit +
                    ' 1 is 0 and the folder is "".
                    strFolderLPath = strFileName.Substring(0, Txit + 1)

                    ' Excelを開く（開けなければ何もしない）
                    If ExcelFileOpen(.FileName) = False Then Exit Sub
                    ' Set only after a successful open so Form1_Activated never reads Excel
                    ' objects that were not created.
                    blxlApp = True

                Else
                    Exit Sub
                End If

            End With



            ''-----------------------------------------------------------------------------------
            ' 現在位置の表示

            xlSheet = xlBook1.ActiveSheet
            Dim strAdr As String = ""

            With xlSheet

                xlRange = xlApp.Selection    '選択セル     ※選択したセルのカーソルを取得する方法

                Dim adds As String = xlRange.Address(, , EXCEL.XlReferenceStyle.xlA1)
                Dim strAdrsCol As String = Split(adds, "$")(2)
                Dim strAdrsRow As String = Split(adds, "$")(1)
                strAdr = strAdrsRow & strAdrsCol
            End With
            ''''''''''''''''''''''''''''''''''''''''''''''''''

            Me.Size = New Size(intWidth, intExcelHeight)
            Me.Activate()

            btExcelOpenFileDialog.Enabled = False
            btExcelSaveFileDialog.Enabled = True
            btExcelMJConvert.Enabled = True
            btExcelMJConvertContinue.Enabled = True
            lbSelectRange.Text = strAdr
            lbSelectRange.Enabled = True
            ' Changing this to False runs cbFormSize_CheckedChanged, which applies the same short
            ' size set above.
            cbFormSize.Checked = False

            ' Exit stays off while Excel is open, so the workbook is closed through the close
            ' button first.
            btAppExit.Enabled = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ' Excelファイルを閉じる
    Private Sub btExcelSaveFileDialog_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcelSaveFileDialog.Click
        ' Runs the save-and-close prompt and restores the text-box layout only when
        ' ExcelSaveFileDialog set blExcelClose; on Cancel or a failed save the Excel buttons stay
        ' as they are.
        Try
            ExcelSaveFileDialog()
            If blExcelClose = True Then
                ' Setting Checked to True on the next line raises cbFormSize_CheckedChanged when
                ' the box was unchecked, which resizes the form to intWidth by intHeight right
                ' away.
                Me.Size = New System.Drawing.Size(705, 480)
                cbFormSize.Checked = True
                Me.Activate()

                btExcelOpenFileDialog.Enabled = True
                btExcelSaveFileDialog.Enabled = False
                btExcelMJConvert.Enabled = False
                btExcelMJConvertContinue.Enabled = False
                lbSelectRange.Text = ""
                lbSelectRange.Enabled = False
                cbFormSize.Checked = True

                btAppExit.Enabled = True

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Hovering moves keyboard focus to the button, so the keyboard then acts on it; the two
    ''' handlers below do the same for their buttons.
    ''' </summary>
    Private Sub btMJStringConvert_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMJStringConvert.MouseHover
        Try
            btMJStringConvert.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btExcelOpenFileDialog_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcelOpenFileDialog.MouseHover
        Try
            btExcelOpenFileDialog.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btAppExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAppExit.MouseHover
        Try
            btAppExit.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
