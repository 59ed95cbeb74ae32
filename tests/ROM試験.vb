Imports WS吸い出し2_PIC32

''' <summary>
''' Each test inserts a ROM image built from header fields, connects, and checks what the form shows
''' and logs.
''' </summary>
Public Class ROM試験
    Inherits 画面試験

    Private Sub 接続して情報取得(rom() As Byte)
        差し込む(rom)
        F.PIC32接続_Menu.PerformClick()
        F.ログクリアToolStripMenuItem.PerformClick()
        ' The log is cleared before the header read, so only its output remains.
        F.Button_ROM情報取得.PerformClick()
    End Sub

    <Fact>
    Public Sub ROM情報取得でヘッダが画面に出る()
        接続して情報取得(ROMイメージ(&H80000, &H1, 1, &HA, &H2, &H2))
        ' Publisher &H1 is BAN, colour 1 adds "C" and number &HA prints as "0A", giving
        ' SWJ-BANC0A; ROM code 2 is 4Mbit and RAM code 2 is SRAM 256Kbit, both at index 3.
        Assert.Equal({"SWJ-BANC0A", "4Mbit", "SRAM 256Kbit", "カラー"}, {F.WS_TITLE.Text, F.WS_ROM_SIZE.Text, F.WS_RAM_SIZE.Text, F.WS_TYPE.Text})
        Assert.Equal(3, F.ComboBox_ROM_SIZE.SelectedIndex)
        Assert.Equal(3, F.ComboBox_RAM_SIZE_TYPE.SelectedIndex)
        Assert.True(F.RadioButton_拡張子WSC.Checked And F.GroupBox_ROM.Enabled And F.GroupBox_RAM.Enabled)
        Assert.Equal({"ROM情報取得OK", ""}, ログ())
    End Sub

    <Fact>
    Public Sub 空のスロットや不明なサイズはログに出る()
        F.PIC32接続_Menu.PerformClick()
        F.Button_ROM情報取得.PerformClick()
        Assert.Contains("ROM情報が取得できません。", ログ())
        Assert.Equal(Color.Red, F.ListView1.Items(ログ().IndexOf("⑥「ROM情報取得」をクリックします。")).ForeColor)
        Assert.False(F.GroupBox_ROM.Enabled)

        F.ログクリアToolStripMenuItem.PerformClick()
        差し込む(ROMイメージ(&H20000, &H99, 0, 5, &HA, &H30))
        F.Button_ROM情報取得.PerformClick()
        Assert.Equal({"不明", "不明", "不明", "モノクロ"}, {F.WS_TITLE.Text, F.WS_ROM_SIZE.Text, F.WS_RAM_SIZE.Text, F.WS_TYPE.Text})
        Assert.Contains("ROMサイズが不明です。", ログ())
        Assert.Contains("RAMサイズが不明です。", ログ())
        Assert.True(F.RadioButton_拡張子WS.Checked And F.GroupBox_ROM.Enabled)
    End Sub

    ''' <summary>The header's codes against the tables (ReadData's last 16 bytes are the header).</summary>
    <Theory>
    <InlineData(&H28, 0, &H1, &H0, &H10, "SWJ-SQR001", "1Mbit", 1, "EEPROM 1Kbit", 7)>
    <InlineData(&H36, 1, &HFF, &H9, &H20, "SWJ-CAPCFF", "128Mbit", 10, "EEPROM 16Kbit", 9)>
    <InlineData(&H9, 0, &H0, &H5, &H50, "不明", "24Mbit", 6, "EEPROM 8Kbit", 8)>
    <InlineData(&H1, 0, &H2, &H8, &H0, "SWJ-BAN002", "64Mbit", 9, "RAMなし", 1)>
    <InlineData(&H1, 0, &H2, &H0, &H5, "SWJ-BAN002", "1Mbit", 1, "SRAM 4Mbit", 6)>
    Public Sub ヘッダの表(発売元 As Byte, カラー As Byte, 番号 As Byte, ROMコード As Byte, RAMコード As Byte, タイトル As String, ROM As String, ROM番号 As Integer, RAM As String, RAM番号 As Integer)
        ' The header functions read only ReadData's last 16 bytes, so a &H100-byte image serves;
        ' for example &H36 with colour 1 and number &HFF gives SWJ-CAPCFF, and ROM code 9 is
        ' 128Mbit at index 10.
        ReadData = ROMイメージ(&H100, 発売元, カラー, 番号, ROMコード, RAMコード)
        Assert.Equal(タイトル, WS_T_H_M()(0))
        Assert.Equal(New Object() {ROM, ROM番号}, WS_ROMサイズ())
        Assert.Equal(New Object() {RAM, RAM番号}, WS_RAMサイズ())
    End Sub

    <Fact>
    Public Sub カートリッジ交換で画面が空になる()
        接続して情報取得(ROMイメージ(&H20000, &H1, 0, 1, 0, 1))
        F.Button_カートリッジ交換.PerformClick()
        Assert.Equal("----", F.WS_TITLE.Text)
        Assert.Equal(0, F.ComboBox_ROM_SIZE.SelectedIndex)
        Assert.False(F.GroupBox_ROM.Enabled Or F.GroupBox_RAM.Enabled Or F.Button_カートリッジ交換.Enabled)
        Assert.Equal(Color.Blue, F.ListView1.Items(ログ().IndexOf("①スイッチをOFFにします。")).ForeColor)
        Assert.Contains("⑥「ROM情報取得」をクリックします。", ログ())
    End Sub

    <Fact>
    Public Sub ファイルのROM情報はサムも調べる()
        Dim rom As String = 作業ファイル("in.ws")
        ' &H2B is TMC and number &H12 prints as "12"; ROM code 1 is 2Mbit at index 2, matching the
        ' &H40000-byte file.
        File.WriteAllBytes(rom, ROMイメージ(&H40000, &H2B, 0, &H12, 1, 0))
        ファイルで答える(rom)
        F.ROM情報ToolStripMenuItem.PerformClick()
        Assert.Equal("SWJ-TMC012", F.WS_TITLE.Text)
        Assert.Equal(2, F.ComboBox_ROM_SIZE.SelectedIndex)
        Assert.Contains(ログ(), Function(l) l.StartsWith("ROM：サムOK [CAL:"))
    End Sub

    <Fact>
    Public Sub ROM吸い出しはイメージと同じファイルを保存する()
        Dim image() As Byte = ROMイメージ(&H80000, &H1, 1, &HA, &H2, &H2)
        接続して情報取得(image)
        Dim saved As String = 作業ファイル("out.wsc")
        ファイルで答える(saved)
        F.Button_ROM吸い出し.PerformClick()
        Assert.Equal(image, File.ReadAllBytes(saved))
        ' WS_サム判定 takes the last byte as the high byte of the header sum, so its hex text is the
        ' last byte followed by the one before it.
        Dim sum As String = image(&H7FFFF).ToString("X2") & image(&H7FFFE).ToString("X2")
        Assert.Contains("ROM：吸い出し状況 [サムOK (CAL:" & sum & " / HEAD:" & sum & ")]", ログ())
        ' プログレスバー設定2 caps progress at Maximum and sets Value on reaching it, so a finished read
        ' leaves the bar full.
        Assert.Equal(&H7FFFF, F.ProgressBar1.Maximum)
        Assert.Equal(F.ProgressBar1.Maximum, F.ProgressBar1.Value)
    End Sub

    <Fact>
    Public Sub サムが違えば保存の前に尋ねる()
        接続して情報取得(ROMイメージ(&H20000, &H1, 0, 3, 0, 0, 正しいサム:=False))
        ボタンで答える("No")
        F.Button_ROM吸い出し.PerformClick()
        ' With No answered, only the mismatch dialog appears, and the NG line is logged in red.
        Assert.Equal({"サム不一致"}, 見たダイアログ)
        Dim ng As Integer = ログ().FindIndex(Function(l) l.StartsWith("ROM：吸い出し状況 [サムNG"))
        Assert.Equal(Color.Red, F.ListView1.Items(ng).ForeColor)
    End Sub

    <Fact>
    Public Sub サイズ未選択なら吸い出さない()
        接続して情報取得(ROMイメージ(&H20000, &H1, 0, 3, 0, 0))
        ' Index 0 is the 不明 entry, which gives no size to read.
        F.ComboBox_ROM_SIZE.SelectedIndex = 0
        F.ログクリアToolStripMenuItem.PerformClick()
        F.Button_ROM吸い出し.PerformClick()
        Assert.Empty(ログ())
        Assert.Empty(見たダイアログ)
    End Sub

End Class
