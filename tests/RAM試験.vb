Imports WS吸い出し2_PIC32

''' <summary>
''' Each test drives the main form through its buttons and menus against the PIC32USB module, then
''' checks the save file it writes back, the log and the dialogs seen.
''' </summary>
Public Class RAM試験
    Inherits 画面試験

    ''' <summary>Connects, reads the header of a cartridge with that save memory; returns its save file.</summary>
    Private Function 接続して情報取得(RAMコード As Byte, save() As Byte) As String
        ' The image is &H20000 bytes with ROM code 0, the 1Mbit entry, so size and header agree;
        ' only RAMコード varies, choosing the save-memory type through WS_RAMサイズ.
        Dim savePath As String = 差し込む(ROMイメージ(&H20000, &H1, 0, 1, 0, RAMコード), save)
        F.PIC32接続_Menu.PerformClick()
        F.Button_ROM情報取得.PerformClick()
        ' Clearing the log after the header read leaves only what the RAM buttons log.
        F.ログクリアToolStripMenuItem.PerformClick()
        Return savePath
    End Function

    ''' <summary>
    ''' &amp;H8000 bytes is SRAM 256Kbit, and &amp;H80 and &amp;H800 are the 1Kbit and 16Kbit
    ''' EEPROMs, covering SRAM and both EEPROM address widths (6 bits at 128 bytes, 10 at 2048).
    ''' </summary>
    <Theory>
    <InlineData(&H2, &H8000)>
    <InlineData(&H10, &H80)>
    <InlineData(&H20, &H800)>
    Public Sub 読込はセーブメモリと同じsavを保存する(RAMコード As Byte, size As Integer)
        Dim save() As Byte = 乱数列(size)
        接続して情報取得(RAMコード, save)
        Dim saved As String = 作業ファイル("out.sav")
        ファイルで答える(saved)
        F.Button_RAM読込.PerformClick()
        Assert.Equal(save, File.ReadAllBytes(saved))
        Assert.Contains("RAM：読込状況 [読込OK 1回目と2回目のCRC32一致]", ログ())
        Assert.Equal(CRC計算(save, 0, size - 1), F.Label_CRC_読込.Text)
    End Sub

    <Fact>
    Public Sub ダンプ表示は行ごとに出て保存しなければ尋ねない()
        Dim save() As Byte = 乱数列(&H2000)
        ' &H41 is printable and shows as "A"; &H7F lies above &H7E, so 表示文字列 maps it to ".".
        save(16) = &H41 : save(17) = &H7F
        接続して情報取得(&H1, save)
        F.SAVE.Checked = False
        F.DUMP_DISP.Checked = True
        F.Button_RAM読込.PerformClick()
        Dim dump As List(Of String) = ログ().Where(Function(l) l Like "[0-9A-F][0-9A-F][0-9A-F][0-9A-F][0-9A-F][0-9A-F] : *").ToList
        ' &H2000 bytes at 16 a line make &H200 dump lines.
        Assert.Equal(&H200, dump.Count)
        Dim hex As String = String.Join(" ", save.Skip(16).Take(16).Select(Function(b) b.ToString("X2")))
        Assert.StartsWith("000010 : " & hex, dump(1))
        ' "000010 : " is 9 characters plus 16 bytes of three each, so the text column starts at
        ' 57, the width ダンプ表示2 pads to.
        Assert.StartsWith("A.", dump(1).Substring(57))
        Assert.Empty(見たダイアログ)
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub RAMを選ばなければ読み書きしない(index As Integer)
        接続して情報取得(&H2, 乱数列(&H8000))
        ' Index 0 is 不明 and 1 is RAMなし in WS_RAMサイズ's numbering, so neither button has memory to
        ' work on.
        F.ComboBox_RAM_SIZE_TYPE.SelectedIndex = index
        F.Button_RAM読込.PerformClick()
        F.Button_RAM書込.PerformClick()
        Assert.Empty(ログ())
        Assert.Empty(見たダイアログ)
    End Sub

    <Fact>
    Public Sub CRC32は範囲のバイトから計算する()
        Dim data() As Byte = Text.Encoding.ASCII.GetBytes("xx123456789x")
        ' Bytes 2 to 10 are "123456789", whose CRC-32 is the standard check value CBF43926.
        Assert.Equal("CBF43926", CRC計算(data, 2, 10))
        ' With first above last the loop never runs, and FFFFFFFF xored with itself gives zero.
        Assert.Equal("00000000", CRC計算(data, 2, 1))
    End Sub

    ''' <summary>A short .sav is padded with zeros, a long one cut, as Form1 fits it.</summary>
    <Theory>
    <InlineData(&H3, &H20000, 5000)>
    <InlineData(&H10, &H80, 100)>
    Public Sub 書込はsavをセーブメモリに書く(RAMコード As Byte, size As Integer, savLength As Integer)
        ' &H3 is SRAM 1Mbit, &H20000 bytes, against a 5000-byte .sav; &H10 is the 128-byte EEPROM
        ' against 100 bytes.
        Dim savePath As String = 接続して情報取得(RAMコード, 乱数列(size))
        Dim sav() As Byte = 乱数列(savLength)
        File.WriteAllBytes(作業ファイル("in.sav"), sav)
        ファイルで答える(作業ファイル("in.sav"))
        F.Button_RAM書込.PerformClick()
        ReDim Preserve sav(size - 1)
        Assert.Equal(sav, File.ReadAllBytes(savePath))
        Assert.Contains("RAM：書込状況 [書込OK CRC32一致]", ログ())
        Assert.Equal(CRC計算(sav, 0, size - 1), F.Label_CRC_書込.Text)
        ' The write routines set 書込中SW to 1 and back to 0, so a leftover 1 means the write never
        ' finished.
        Assert.Equal(0, 書込中SW)
    End Sub

    <Fact>
    Public Sub 書込を取り消せば何も書かずボタンが戻る()
        Dim save() As Byte = 乱数列(&H8000)
        Dim savePath As String = 接続して情報取得(&H2, save)
        ファイルで答える(Nothing)
        F.Button_RAM書込.PerformClick()
        Assert.Equal(save, File.ReadAllBytes(savePath))
        Assert.True(F.Button_RAM書込.Enabled And F.Button_RAM読込.Enabled And F.GroupBox_ROM.Enabled And F.PIC32切断_Menu.Enabled)
    End Sub

    ''' <summary>
    ''' 設定 stores 高速 (4 ms a word), which a reload from disk keeps as a restart would; the 512 words of
    ''' an 8Kbit EEPROM then take less than 低速's 512 x 20 ms. A long .sav is cut to the size.
    ''' </summary>
    <Fact>
    Public Sub 設定した速度は保存されEEPROM書込に使われる()
        Dim 設定 As WS吸い出し2_PIC32.My.MySettings = WS吸い出し2_PIC32.My.MySettings.Default
        Try
            答える(Sub(d)
                      ' Accepting runs Button_OK_Click, which saves all three flags.
                      CType(d.Controls.Find("RadioButton_高速", True)(0), RadioButton).Checked = True
                      d.AcceptButton.PerformClick()
                  End Sub)
            F.保存設定ToolStripMenuItem.PerformClick()
            設定.Reload()
            Assert.Equal({False, False, True}, {設定.EEP低速, 設定.EEP中速, 設定.EEP高速})

            Dim shown As Boolean
            答える(Sub(d)
                      ' The dialog's Load copies the settings into the radio buttons.
                      shown = CType(d.Controls.Find("RadioButton_高速", True)(0), RadioButton).Checked
                      d.Close()
                  End Sub)
            F.保存設定ToolStripMenuItem.PerformClick()
            Assert.True(shown)

            ' &H50 is EEPROM 8Kbit, &H400 bytes or 512 words.
            Dim savePath As String = 接続して情報取得(&H50, 乱数列(&H400))
            Dim sav() As Byte = 乱数列(3000)
            File.WriteAllBytes(作業ファイル("in.sav"), sav)
            Dim clock As New Stopwatch
            答える(Sub(d)
                      clock.Start()
                      ファイル名を入れる(d, 作業ファイル("in.sav"))
                  End Sub)
            F.Button_RAM書込.PerformClick()
            ' EEP_WRITE sleeps cycle ms per word, so at 4 ms the 512 words take at least 2048 ms,
            ' where 20 ms would need 10240.
            Assert.InRange(clock.ElapsedMilliseconds, 512 * 4, 512 * 20 - 1)
            Assert.Equal(sav.Take(&H400), File.ReadAllBytes(savePath))
            Assert.Contains("RAM：書込状況 [書込OK CRC32一致]", ログ())
        Finally
            設定.EEP低速 = True : 設定.EEP中速 = False : 設定.EEP高速 = False
            設定.Save()
        End Try
    End Sub

    <Fact>
    Public Sub 書込中に閉じると尋ねて閉じない()
        Dim savePath As String = 接続して情報取得(&H10, 乱数列(&H80))
        Dim sav() As Byte = 乱数列(&H80)
        File.WriteAllBytes(作業ファイル("in.sav"), sav)
        ファイルで答える(作業ファイル("in.sav"))
        ボタンで答える("OK")
        ボタンで答える("No")
        書込中に閉じる = True
        F.Button_RAM書込.PerformClick()
        ' The third dialog is 書込み中止; answering No keeps the form open and lets the write finish,
        ' so the file ends equal to sav.
        Assert.Equal(3, 見たダイアログ.Count)
        Assert.Equal("書込み中止", 見たダイアログ(2))
        Assert.True(F.Visible)
        Assert.Equal(sav, File.ReadAllBytes(savePath))
    End Sub

End Class
