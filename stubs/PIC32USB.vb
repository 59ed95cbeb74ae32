' 代用品（スタブ）: PIC32 USB装置のDLLと、その先につながるカートリッジの代わり。
' 実機のDLLも装置もここでは使えないため、DLLと同じ名前の関数で装置の仕事だけをする。
' ヘッダの解読、サムやCRCの計算はしない（それはプログラム側の仕事）。
'
' カートリッジ : 環境変数 WS_CART_ROM のROMイメージ（無ければスロットは空で、バスは &HFF を返す）
' セーブメモリ : 環境変数 WS_CART_SAVE のファイル（128, 1024, 2048バイトならEEPROM、それより大きければSRAM）
'                書き込みはそのファイルに戻す。
'
' コマンドは8バイト（(0) がコード）:
'   &HD0 装置初期設定          ポートをすべて入力に戻す
'   &HD1 入出力ポート設定      (1) 方向（1 = 出力）
'   &HD2 ポート出力            (1) 出力値。出力がすべてHの間だけカートリッジのバスが動く（Lで抜き差しできる）
'   &HD3 I/Oポート書込         (1) ポート (2) 値
'   &HD4 I/Oポート読込         (1) ポート。1バイトを読み戻す
'   &HD5 メモリブロック読込    (1)-(3) アドレス (4)-(6) 長さ（下位から）。長さ分を読み戻す
'   &HD6 メモリブロック書込    (1)-(3) アドレス (4)-(6) 長さ。データは同じ転送の(8)以降
'   &HDA バスタイミング設定    (6) (7)。代用品のバスにタイミングはないので、受け取るだけ
'
' カートリッジのメモリ空間（20ビット）:
'   &H10000-&H1FFFF SRAM（ポート &HC1 のバンク）、&H20000-&H2FFFF ROM（&HC2）、&H30000-&H3FFFF ROM（&HC3）、
'   &H40000-&HFFFFF ROM（&HC0 が上位4ビット）。ROMはバンク空間の上端に置かれる（バンク &HFF が最後の64KB）。
' EEPROM: &HC4/&HC5 データ、&HC6/&HC7 コマンド（スタートビット、2ビットの命令、6ビットか10ビットのアドレス）、
'   &HC8 制御（&H10 読込、&H20 書込、&H40 短いコマンド）と状態（1 読込完了、2 書込完了）。
'   命令: 10 読込、01 書込（書込許可の後だけ）、00 + アドレス上位 11 書込許可。

Public Module PIC32USB

    Private オープン中 As Boolean
    Private 起動済み As Boolean
    Private ポート方向 As Byte
    Private ポート出力 As Byte
    Private 応答() As Byte
    Private ROM() As Byte
    Private セーブ() As Byte
    Private セーブファイル As String
    Private IOポート(255) As Byte
    Private EEP書込許可 As Boolean

    Public Function DLL_USB_INIT(ByRef handle As Integer, fw() As Byte, key() As Byte) As Integer
        If オープン中 Then Return 1
        オープン中 = True
        起動済み = False
        handle = 1
        Return 0
    End Function

    Public Function DLL_USB_CLOSE(handle As Integer) As Integer
        If Not オープン中 OrElse handle <> 1 Then Return 1
        オープン中 = False
        Return 0
    End Function

    ''' <summary>Sends one command to the board.</summary>
    Public Function DLL_USB_WRITE(handle As Integer, buf() As Byte, length As Integer) As Integer
        If Not オープン中 OrElse handle <> 1 OrElse length < 8 Then Return 1
        Dim adr As Integer = buf(1) Or (CInt(buf(2)) << 8) Or (CInt(buf(3)) << 16)
        Dim cnt As Integer = buf(4) Or (CInt(buf(5)) << 8) Or (CInt(buf(6)) << 16)
        応答 = Nothing
        Select Case buf(0)
            Case &HD0
                起動済み = True
                ポート方向 = 0
                ポート出力 = 0
            Case &HD1
                ポート方向 = buf(1)
            Case &HD2
                Dim 電源前 As Boolean = 通電中()
                ポート出力 = buf(1)
                If 通電中() AndAlso Not 電源前 Then カートリッジ装着()
            Case &HD3
                ポート書込(buf(1), buf(2))
            Case &HD4
                応答 = {ポート読込(buf(1))}
            Case &HD5
                ReDim 応答(cnt - 1)
                For i As Integer = 0 To cnt - 1
                    応答(i) = メモリ読込(adr + i)
                Next
            Case &HD6
                Dim 先頭 As Integer = Integer.MaxValue, 末尾 As Integer = -1
                For i As Integer = 0 To Math.Min(cnt, length - 8) - 1
                    Dim s As Integer = SRAM位置(adr + i)
                    If s < 0 Then Continue For
                    セーブ(s) = buf(8 + i)
                    先頭 = Math.Min(先頭, s)
                    末尾 = Math.Max(末尾, s)
                Next
                If 末尾 >= 0 Then セーブ保存(先頭, 末尾 - 先頭 + 1)
            Case &HDA
            Case Else
                Return 1
        End Select
        Return 0
    End Function

    ''' <summary>Reads back what the last command answered.</summary>
    Public Function DLL_USB_READ(handle As Integer, buf() As Byte, length As Integer) As Integer
        If Not オープン中 OrElse handle <> 1 OrElse 応答 Is Nothing OrElse 応答.Length < length Then Return 1
        Array.Copy(応答, buf, length)
        応答 = Nothing
        Return 0
    End Function

    ' The slot is powered while the board is started and drives every output line high.
    Private Function 通電中() As Boolean
        Return 起動済み AndAlso ポート方向 <> 0 AndAlso (ポート出力 And ポート方向) = ポート方向
    End Function

    Private Function 装着中() As Boolean
        Return 通電中() AndAlso ROM IsNot Nothing
    End Function

    ' Powering the bus up reads the cartridge in the slot, as it is now.
    Private Sub カートリッジ装着()
        Dim ROMファイル As String = Environment.GetEnvironmentVariable("WS_CART_ROM")
        セーブファイル = Environment.GetEnvironmentVariable("WS_CART_SAVE")
        ROM = If(File.Exists(ROMファイル), File.ReadAllBytes(ROMファイル), Nothing)
        セーブ = If(File.Exists(セーブファイル), File.ReadAllBytes(セーブファイル), Nothing)
        Array.Clear(IOポート, 0, IOポート.Length)
        EEP書込許可 = False
    End Sub

    Private Function EEPROM() As Boolean
        Return セーブ IsNot Nothing AndAlso セーブ.Length <= 2048
    End Function

    Private Function メモリ読込(adr As Integer) As Byte
        Dim i As Integer = ROM位置(adr)
        If i >= 0 Then Return ROM(i)
        i = SRAM位置(adr)
        If i >= 0 Then Return セーブ(i)
        Return &HFF
    End Function

    Private Function ROM位置(adr As Integer) As Integer
        If Not 装着中() OrElse adr < &H20000 Then Return -1
        Dim bank As Integer
        Select Case adr >> 16
            Case 2 : bank = IOポート(&HC2)
            Case 3 : bank = IOポート(&HC3)
            Case Else : bank = ((IOポート(&HC0) And &HF) << 4) Or (adr >> 16)
        End Select
        ' Bank &HFF holds the image's last 64 KB; banks below the image mirror it.
        Dim i As Long = ROM.Length - CLng(&H100 - bank) * &H10000 + (adr And &HFFFF)
        i = i Mod ROM.Length
        If i < 0 Then i += ROM.Length
        Return CInt(i)
    End Function

    Private Function SRAM位置(adr As Integer) As Integer
        If Not 装着中() OrElse セーブ Is Nothing OrElse EEPROM() OrElse (adr >> 16) <> 1 Then Return -1
        Return CInt((CLng(IOポート(&HC1)) * &H10000 + (adr And &HFFFF)) Mod セーブ.Length)
    End Function

    Private Function ポート読込(port As Byte) As Byte
        If Not 装着中() Then Return &HFF
        Return IOポート(port)
    End Function

    Private Sub ポート書込(port As Byte, value As Byte)
        If Not 装着中() Then Return
        IOポート(port) = value
        If port = &HC8 AndAlso EEPROM() Then EEPROM実行(value)
    End Sub

    ' A 93C46 (128 bytes, 6 address bits) or a 93C76/93C86 (1024/2048 bytes, 10 address bits), 16-bit words.
    ' The mapper reports the transfer done whether or not the chip took the command.
    Private Sub EEPROM実行(control As Byte)
        Dim bits As Integer = If(セーブ.Length = 128, 6, 10)
        Dim cmd As Integer = IOポート(&HC6) Or (CInt(IOポート(&HC7)) << 8)
        Dim op As Integer = If(cmd >> (bits + 2) = 1, (cmd >> bits) And 3, -1)
        Dim word As Integer = (cmd And ((1 << bits) - 1)) Mod (セーブ.Length \ 2)
        IOポート(&HC8) = If(control = &H10, 1, 2)
        If control = &H10 AndAlso op = 2 Then
            IOポート(&HC4) = セーブ(word * 2)
            IOポート(&HC5) = セーブ(word * 2 + 1)
        ElseIf control = &H20 AndAlso op = 1 AndAlso EEP書込許可 Then
            セーブ(word * 2) = IOポート(&HC4)
            セーブ(word * 2 + 1) = IOポート(&HC5)
            セーブ保存(word * 2, 2)
        ElseIf control = &H40 AndAlso op = 0 AndAlso ((cmd >> (bits - 2)) And 3) = 3 Then
            EEP書込許可 = True
        End If
    End Sub

    ' Writes セーブ(offset) to セーブ(offset + count - 1) back into the save file.
    Private Sub セーブ保存(offset As Integer, count As Integer)
        Using fs As New FileStream(セーブファイル, FileMode.Open, FileAccess.Write)
            fs.Position = offset
            fs.Write(セーブ, offset, count)
        End Using
    End Sub

End Module
