Module Module1

    Public メイン_HDL As Form1
    Public LIST1 As ListView

    '読込ダンプ表示用
    Public 表示１６進文字列(255) As String
    Public 表示文字列(255) As String

    'PIC32 USB装置
    Public CUSB_HANDLE As Integer
    Public オープンＳＷ As Integer

    Public ReadData() As Byte
    Public WriteData() As Byte
    Public 書込中SW As Integer
    Public WS_GPIO_L As Boolean

    'プログレスバーの進み（バーは1/100ずつ動く）
    Private 進捗 As Integer

    '発売元ID → 発売元コード
    Private ReadOnly 発売元表 As New Dictionary(Of Byte, String) From {
        {&H1, "BAN"}, {&H2, "TAT"}, {&H3, "TMY"}, {&H4, "KEX"}, {&H5, "DTE"}, {&H6, "AAE"}, {&H7, "MDE"}, {&H8, "NHB"},
        {&HA, "CCJ"}, {&HB, "SUM"}, {&HC, "SUN"}, {&HD, "PAW"}, {&HE, "BPR"}, {&H10, "JLC"}, {&H11, "MGA"}, {&H12, "KNM"},
        {&H16, "KBS"}, {&H17, "BTM"}, {&H18, "KGT"}, {&H19, "SRV"}, {&H1A, "CFT"}, {&H1B, "MGH"}, {&H1D, "BEC"}, {&H1E, "NAP"},
        {&H1F, "BVL"}, {&H20, "ATN"}, {&H21, "KDX"}, {&H22, "HAL"}, {&H23, "YKE"}, {&H24, "OMM"}, {&H25, "LAY"}, {&H26, "KDK"},
        {&H27, "SHL"}, {&H28, "SQR"}, {&H2B, "TMC"}, {&H2D, "NMC"}, {&H31, "VGD"}, {&H32, "MGT"}, {&H33, "WIZ"}, {&H36, "CAP"}}

    Private ReadOnly ROMサイズ表() As String = {"1Mbit", "2Mbit", "4Mbit", "8Mbit", "16Mbit", "24Mbit", "32Mbit", "48Mbit", "64Mbit", "128Mbit"}

    '----- ログ -----

    Public Sub LIST_MSG(str As String)

        LIST1.Items.Add(str)
        LIST1.EnsureVisible(LIST1.Items.Count - 1)

    End Sub

    ''' <summary>Colours the line just added.</summary>
    Public Sub LIST_COLOR(color As Color)

        LIST1.Items(LIST1.Items.Count - 1).ForeColor = color

    End Sub

    Public Sub 表示１６進文字列テーブル初期設定()

        For i As Integer = 0 To 255
            表示１６進文字列(i) = i.ToString("X2")
        Next

    End Sub

    Public Sub 表示文字列テーブル初期設定()

        For i As Integer = 0 To 255
            表示文字列(i) = If(i >= &H20 AndAlso i <= &H7E, ChrW(i).ToString, ".")
        Next

    End Sub

    '----- PIC32 USB装置（コードは stubs/PIC32USB.vb の先頭に） -----

    Public Sub カメレオンコマンド書込(buf() As Byte, length As Integer)

        DLL_USB_WRITE(CUSB_HANDLE, buf, length)

    End Sub

    Public Sub カメレオンデータ読込(buf() As Byte, length As Integer)

        DLL_USB_READ(CUSB_HANDLE, buf, length)

    End Sub

    Private Sub カメレオンコマンド(code As Byte, Optional p1 As Byte = 0, Optional p2 As Byte = 0)

        カメレオンコマンド書込({code, p1, p2, 0, 0, 0, 0, 0}, 8)

    End Sub

    Public Sub カメレオン初期設定()

        カメレオンコマンド(&HD0)

    End Sub

    Public Sub カメレオン入出力ポート設定(方向 As Byte)

        カメレオンコマンド(&HD1, 方向)

    End Sub

    ''' <summary>Drives the outputs low so that the cartridge can be pulled.</summary>
    Public Sub ポート出力L()

        カメレオンコマンド(&HD2, &H0)

    End Sub

    Private Sub WSポート書込(port As Byte, value As Byte)

        カメレオンコマンド(&HD3, port, value)

    End Sub

    Private Function WSポート読込(port As Byte) As Byte

        Dim ss(0) As Byte

        カメレオンコマンド(&HD4, port)
        カメレオンデータ読込(ss, 1)

        Return ss(0)

    End Function

    ' コマンド (1)-(3) アドレス、(4)-(6) 長さ
    Private Function メモリコマンド(code As Byte, adr As Integer, length As Integer) As Byte()

        Dim ss(7 + If(code = &HD6, length, 0)) As Byte

        ss(0) = code
        For i As Integer = 0 To 2
            ss(1 + i) = CByte((adr >> (8 * i)) And &HFF)
            ss(4 + i) = CByte((length >> (8 * i)) And &HFF)
        Next

        Return ss

    End Function

    ''' <summary>Reads length bytes at the cartridge address adr into buf(offset) on.</summary>
    Private Sub WSメモリ読込(adr As Integer, buf() As Byte, offset As Integer, length As Integer)

        Dim tmp(length - 1) As Byte

        カメレオンコマンド書込(メモリコマンド(&HD5, adr, length), 8)
        カメレオンデータ読込(tmp, length)

        Array.Copy(tmp, 0, buf, offset, length)

    End Sub

    Private Sub WSメモリ書込(adr As Integer, buf() As Byte, offset As Integer, length As Integer)

        Dim ss() As Byte = メモリコマンド(&HD6, adr, length)

        Array.Copy(buf, offset, ss, 8, length)
        カメレオンコマンド書込(ss, ss.Length)

    End Sub

    '----- WS カートリッジ -----

    ''' <summary>The cartridge bus to its idle state: every output line high.</summary>
    Public Sub WS初期設定()

        カメレオンコマンド(&HD2, &HFF)

    End Sub

    ''' <summary>The mapper's bank registers (&HC0 to &HC3) to the last bank.</summary>
    Public Sub WSMMC2003()

        For port As Byte = &HC0 To &HC3
            WSポート書込(port, &HFF)
        Next

    End Sub

    ''' <summary>The mapper's GPIO as outputs, driven low.</summary>
    Public Sub GPIO()

        WSポート書込(&HCC, &HF)
        WSポート書込(&HCD, &H0)

    End Sub

    ''' <summary>The top 16 bytes of the ROM (the last bank's last 16 bytes) into ReadData.</summary>
    Public Sub WS_READ_HEAD()

        ReDim ReadData(15)

        WSポート書込(&HC2, &HFF)
        WSメモリ読込(&H2FFF0, ReadData, 0, 16)

    End Sub

    ''' <summary>
    ''' Reads size bytes of the ROM from offset start into ReadData, 64 KB at a time through the ROM
    ''' bank register &HC2. The ROM sits at the top of the bank space, so its first bank is &H100 - size / 64 KB.
    ''' </summary>
    Public Sub WS_READ_ROM(size As Integer, start As Integer, progress As Boolean)

        Dim 先頭バンク As Integer = &H100 - size \ &H10000
        Dim pos As Integer = start
        Dim cnt As Integer

        ReDim ReadData(size - 1)

        Do While pos < start + size

            cnt = Math.Min(&H10000 - (pos And &HFFFF), start + size - pos)

            WSポート書込(&HC2, CByte((先頭バンク + pos \ &H10000) And &HFF))
            WSメモリ読込(&H20000 + (pos And &HFFFF), ReadData, pos - start, cnt)

            pos += cnt

            If progress Then プログレスバー設定2(cnt)

        Loop

    End Sub

    ''' <summary>The SRAM into ReadData, one 64 KB window after another through the SRAM bank register &HC1.</summary>
    Public Sub SRAM_READ(size As Integer, progress As Boolean)

        ReDim ReadData(size - 1)

        For pos As Integer = 0 To size - 1 Step &H10000

            Dim cnt As Integer = Math.Min(&H10000, size - pos)

            WSポート書込(&HC1, CByte(pos \ &H10000))
            WSメモリ読込(&H10000, ReadData, pos, cnt)

            If progress Then プログレスバー設定2(cnt)

        Next

    End Sub

    ''' <summary>The SRAM written 256 bytes a command, one 64 KB window after another.</summary>
    Public Sub SRAM_WRITE_256BYTE(data() As Byte, size As Integer)

        書込中SW = 1

        WS初期設定()

        WSMMC2003()

        For pos As Integer = 0 To size - 1 Step &H100

            WSポート書込(&HC1, CByte(pos \ &H10000))
            WSメモリ書込(&H10000 + (pos And &HFFFF), data, pos, Math.Min(&H100, size - pos))

            プログレスバー設定2(&H100)

        Next

        書込中SW = 0

    End Sub

    '----- EEPROM（&HC4/&HC5 データ、&HC6/&HC7 コマンド、&HC8 制御） -----

    ' 128バイトは6ビット、1024と2048バイトは10ビットのアドレス
    Private Function EEPアドレス幅(size As Integer) As Integer

        Return If(size = &H80, 6, 10)

    End Function

    ' スタートビット、2ビットの命令、アドレス
    Private Sub EEPコマンド(size As Integer, 命令 As Integer, adr As Integer, 制御 As Byte)

        Dim bits As Integer = EEPアドレス幅(size)
        Dim cmd As Integer = (1 << (bits + 2)) Or (命令 << bits) Or adr

        WSポート書込(&HC6, CByte(cmd And &HFF))
        WSポート書込(&HC7, CByte(cmd >> 8))
        WSポート書込(&HC8, 制御)

    End Sub

    ''' <summary>The EEPROM's write-enable command.</summary>
    Public Sub EEP_unprotect(size As Integer)

        EEPコマンド(size, 0, 3 << (EEPアドレス幅(size) - 2), &H40)

    End Sub

    ''' <summary>The EEPROM into ReadData, word by word.</summary>
    Public Sub WS_EEP_READ(size As Integer)

        ReDim ReadData(size - 1)

        For word As Integer = 0 To size \ 2 - 1

            EEPコマンド(size, 2, word, &H10)

            Do Until (WSポート読込(&HC8) And 1) = 1
            Loop

            ReadData(word * 2) = WSポート読込(&HC4)
            ReadData(word * 2 + 1) = WSポート読込(&HC5)

            プログレスバー設定2(2)

        Next

    End Sub

    ''' <summary>The EEPROM written word by word, waiting cycle ms for each word's write.</summary>
    Public Sub EEP_WRITE(data() As Byte, size As Integer, cycle As Integer)

        書込中SW = 1

        For word As Integer = 0 To size \ 2 - 1

            WSポート書込(&HC4, data(word * 2))
            WSポート書込(&HC5, data(word * 2 + 1))
            EEPコマンド(size, 1, word, &H20)

            Threading.Thread.Sleep(cycle)

            プログレスバー設定2(2)

        Next

        書込中SW = 0

    End Sub

    '----- ヘッダ（ReadData の最後の16バイト） -----

    Private Function ヘッダ(i As Integer) As Byte

        Return ReadData(ReadData.Length - 16 + i)

    End Function

    ''' <summary>{title (the product code), publisher code, game ID, type}</summary>
    Public Function WS_T_H_M() As Object()

        Dim 発売元 As String = Nothing
        Dim タイトル As String = "不明"
        Dim 番号 As String = ヘッダ(8).ToString("X2")
        Dim カラー As Boolean = ヘッダ(7) <> 0

        If 発売元表.TryGetValue(ヘッダ(6), 発売元) Then
            タイトル = "SWJ-" & 発売元 & If(カラー, "C", "0") & 番号
        Else
            発売元 = "不明"
        End If

        Return {タイトル, 発売元, 番号, If(カラー, "カラー", "モノクロ")}

    End Function

    ''' <summary>{text, ComboBox_ROM_SIZE index}</summary>
    Public Function WS_ROMサイズ() As Object()

        Dim code As Byte = ヘッダ(10)

        If code < ROMサイズ表.Length Then Return {ROMサイズ表(code), code + 1}

        Return {"不明", 0}

    End Function

    ''' <summary>{text, ComboBox_RAM_SIZE_TYPE index}</summary>
    Public Function WS_RAMサイズ() As Object()

        Select Case ヘッダ(11)
            Case &H0 : Return {"RAMなし", 1}
            Case &H1 : Return {"SRAM 64Kbit", 2}
            Case &H2 : Return {"SRAM 256Kbit", 3}
            Case &H3 : Return {"SRAM 1Mbit", 4}
            Case &H4 : Return {"SRAM 2Mbit", 5}
            Case &H5 : Return {"SRAM 4Mbit", 6}
            Case &H10 : Return {"EEPROM 1Kbit", 7}
            Case &H50 : Return {"EEPROM 8Kbit", 8}
            Case &H20 : Return {"EEPROM 16Kbit", 9}
        End Select

        Return {"不明", 0}

    End Function

    ''' <summary>
    ''' {sum computed over ReadData, the header's sum, True where they match}: the 16-bit sum of every
    ''' byte but the last two, against those two (low byte first).
    ''' </summary>
    Public Function WS_サム判定() As Object()

        Dim sum As Integer = 0
        Dim n As Integer = ReadData.Length

        For i As Integer = 0 To n - 3
            sum = (sum + ReadData(i)) And &HFFFF
        Next

        Dim head As Integer = ReadData(n - 2) Or (CInt(ReadData(n - 1)) << 8)

        Return {sum.ToString("X4"), head.ToString("X4"), sum = head}

    End Function

    ''' <summary>CRC-32 of data(first) to data(last), as eight uppercase hex digits.</summary>
    Public Function CRC計算(data() As Byte, first As Integer, last As Integer) As String

        Dim crc As UInteger = &HFFFFFFFFUI

        For i As Integer = first To last
            crc = crc Xor data(i)
            For b As Integer = 0 To 7
                crc = If((crc And 1UI) = 1UI, (crc >> 1) Xor &HEDB88320UI, crc >> 1)
            Next
        Next

        Return (crc Xor &HFFFFFFFFUI).ToString("X8")

    End Function

    ''' <summary>ReadData from start as a hex dump in the log, 16 bytes a line.</summary>
    Public Sub ダンプ表示2(start As Integer, length As Integer)

        LIST1.BeginUpdate()

        For adr As Integer = start To start + length - 1 Step 16

            Dim hex As New System.Text.StringBuilder(adr.ToString("X6") & " : ")
            Dim chr As New System.Text.StringBuilder()

            For i As Integer = adr To Math.Min(adr + 15, start + length - 1)
                hex.Append(表示１６進文字列(ReadData(i)) & " ")
                chr.Append(表示文字列(ReadData(i)))
            Next

            LIST_MSG(hex.ToString.PadRight(57) & chr.ToString)

        Next

        LIST1.EndUpdate()

    End Sub

    '----- プログレスバー -----

    Public Sub プログレスバー設定1(min As Integer, max As Integer)

        メイン_HDL.ProgressBar1.Minimum = min
        メイン_HDL.ProgressBar1.Maximum = max
        メイン_HDL.ProgressBar1.Value = min
        進捗 = min

    End Sub

    ''' <summary>
    ''' Moves the bar on by what was done and lets the form repaint. The bar itself moves a hundredth of
    ''' its range at a time, since each repaint is slow beside a word's read.
    ''' </summary>
    Public Sub プログレスバー設定2(cnt As Integer)

        With メイン_HDL.ProgressBar1
            進捗 = Math.Min(進捗 + cnt, .Maximum)
            If (進捗 - .Value) * 100 >= .Maximum - .Minimum OrElse 進捗 = .Maximum Then .Value = 進捗
        End With

        Application.DoEvents()

    End Sub

    Public Sub プログレスバー設定3()

        メイン_HDL.ProgressBar1.Value = メイン_HDL.ProgressBar1.Maximum

    End Sub

    '----- ファイル -----

    ''' <summary>Asks for the file with SaveFileDialog1 and writes data to it; cancelled, it writes nothing.</summary>
    Public Sub ファイル保存(data() As Byte, name As String, filter As String)

        With メイン_HDL.SaveFileDialog1

            .Filter = filter
            .FileName = name

            If .ShowDialog(メイン_HDL) <> DialogResult.OK Then Return

            IO.File.WriteAllBytes(.FileName, data)

            LIST_MSG("保存しました：" & .FileName)
            LIST_MSG("")

        End With

    End Sub

    ''' <summary>Reads the chosen file into WriteData: True, or False when cancelled.</summary>
    Public Function ファイルを開く(filter As String) As Boolean

        Using ofd As New OpenFileDialog()

            ofd.Filter = filter

            If ofd.ShowDialog(メイン_HDL) <> DialogResult.OK Then Return False

            WriteData = IO.File.ReadAllBytes(ofd.FileName)

        End Using

        Return True

    End Function

End Module
