''' <summary>
''' Main window that opens a USB device, reads a cartridge header, dumps the ROM, and reads or
''' writes the cartridge's save memory (SRAM or EEPROM), logging each step to a ListView. Connection
''' state is held in the shared flag オープンＳＷ and the handle CUSB_HANDLE, and the exit and closing
''' handlers close that handle when the flag is 1. Controls unlock in stages. Connecting enables the
''' ROM information group, a header with the &amp;HEA mark enables the ROM and RAM groups, and each
''' long operation disables competing controls until it ends. Device operations call WS初期設定 then
''' WSMMC2003 before reading, leave their data in the shared ReadData buffer, and end with ポート出力L.
''' </summary>
Public Class Form1

    '固定設定
    Private 初期設定完了 As Integer

    ''' <summary>
    ''' Fills both size lists, refuses a second running copy, then sets up shared tables and the log
    ''' reference. Both the Close path and the exception path return before AddHandler, so the
    ''' ApplicationExit handler is attached only after a complete start-up.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Item order is a contract with Button_ROM吸い出し_Click, which maps SelectedIndex 1 to 10
            ' to byte counts and returns on 0. For example, index 6 becomes &H300000 = 3,145,728
            ' bytes = 3072 Kbyte, and WS_ROMサイズ returns an index into this same list.
            ComboBox_ROM_SIZE.Items.Add("選択してください")
            ComboBox_ROM_SIZE.Items.Add("  1Mbit [  128Kbyte]")
            ComboBox_ROM_SIZE.Items.Add("  2Mbit [  256Kbyte]")
            ComboBox_ROM_SIZE.Items.Add("  4Mbit [  512Kbyte]")
            ComboBox_ROM_SIZE.Items.Add("  8Mbit [ 1024Kbyte]")
            ComboBox_ROM_SIZE.Items.Add(" 16Mbit [ 2048Kbyte]")
            ComboBox_ROM_SIZE.Items.Add(" 24Mbit [ 3072Kbyte]")
            ComboBox_ROM_SIZE.Items.Add(" 32Mbit [ 4096Kbyte]")
            ComboBox_ROM_SIZE.Items.Add(" 48Mbit [ 6144Kbyte]")
            ComboBox_ROM_SIZE.Items.Add(" 64Mbit [ 8192Kbyte]")
            ComboBox_ROM_SIZE.Items.Add("128Mbit [16384Kbyte]")
            ComboBox_ROM_SIZE.SelectedIndex = 0

            ' The RAM read and write handlers decode the index as follows: 0 (placeholder) and 1
            ' (no RAM) return at once, 2 to 6 are SRAM (SRAM_TYPE 1), and 7 to 9 are EEPROM
            ' (SRAM_TYPE 2). For example, index 8 becomes &H400 = 1024 bytes.
            ComboBox_RAM_SIZE_TYPE.Items.Add("選択してください")
            ComboBox_RAM_SIZE_TYPE.Items.Add("RAMなし")
            ComboBox_RAM_SIZE_TYPE.Items.Add("SRAM   64Kbit [   8Kbyte]")
            ComboBox_RAM_SIZE_TYPE.Items.Add("SRAM  256Kbit [  32Kbyte]")
            ComboBox_RAM_SIZE_TYPE.Items.Add("SRAM    1Mbit [ 128Kbyte]")
            ComboBox_RAM_SIZE_TYPE.Items.Add("SRAM    2Mbit [ 256Kbyte]")
            ComboBox_RAM_SIZE_TYPE.Items.Add("SRAM    4Mbit [ 512Kbyte]")
            ComboBox_RAM_SIZE_TYPE.Items.Add("EEPROM  1Kbit [ 128 byte]")
            ComboBox_RAM_SIZE_TYPE.Items.Add("EEPROM  8Kbit [1024 byte]")
            ComboBox_RAM_SIZE_TYPE.Items.Add("EEPROM 16Kbit [2048 byte]")
            ComboBox_RAM_SIZE_TYPE.SelectedIndex = 0

            ' A process count above one means another copy already runs under the same name. Close
            ' and Return stop this copy before it touches the shared handle or attaches the exit
            ' handler.
            If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
                MessageBox.Show(Me, "多重起動はできません。", "ＲＡＭツール", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Return
            End If

            メイン_HDL = Me

            Module1.表示１６進文字列テーブル初期設定()

            Module1.表示文字列テーブル初期設定()

            ' Shared reference to the log list. The ログクリア menu clears this same ListView1.
            LIST1 = ListView1

            初期設定完了 = 1

        Catch ex As Exception

            ' A failure here skips AddHandler below, so the USB close at shutdown then depends on
            ' Form1_FormClosing alone.
            MessageBox.Show(ex.Message)      '例外メッセージを表示します

            Return

        End Try

        AddHandler Application.ApplicationExit, AddressOf Application_ApplicationExit

    End Sub

    ''' <summary>
    ''' Closes the USB handle if it is still open, then detaches itself so the static
    ''' ApplicationExit event no longer holds this form.
    ''' </summary>
    Private Sub Application_ApplicationExit(sender As Object, e As EventArgs)

        If オープンＳＷ = 1 Then

            DLL_USB_CLOSE(CUSB_HANDLE)

            オープンＳＷ = 0

        End If

        RemoveHandler Application.ApplicationExit, AddressOf Application_ApplicationExit

    End Sub

    ''' <summary>
    ''' Opens the USB device once. On success it unlocks the ROM information group and runs the port
    ''' set-up below. On failure, or if already open, it beeps and returns without changing state.
    ''' </summary>
    Private Sub PIC32接続ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PIC32接続_Menu.Click

        Dim ss(16) As Byte
        Dim str As String

        ' With the clock at 10:07:42, str is "0742", and the Mid calls below store the digit
        ' values 0, 7, 4 and 2 in ss(0) to ss(3) through implicit String-to-Byte conversion. ss(4)
        ' is then set to zero.
        str = Format(Now, "mmss")

        If オープンＳＷ = 1 Then

            System.Media.SystemSounds.Beep.Play()

            LIST_MSG("ＰＩＣ３２ＵＳＢ装置を既に使用中です")
            LIST_MSG("")

            Return

        Else

            ss(0) = Mid(str, 1, 1)
            ss(1) = Mid(str, 2, 1)
            ss(2) = Mid(str, 3, 1)
            ss(3) = Mid(str, 4, 1)
            ss(4) = &H0
            CUSB_HANDLE = &H0

            ' A zero return counts as success. Only then is オープンＳＷ set and the connect and
            ' disconnect menus swapped.
            If DLL_USB_INIT(CUSB_HANDLE, fw_bin_DEF.fw_bin_HEX, ss) = 0 Then

                オープンＳＷ = 1

                PIC32接続_Menu.Enabled = False
                PIC32切断_Menu.Enabled = True

                GroupBox_ROM情報.Enabled = True

                LIST_MSG("ＰＩＣ３２ＵＳＢ装置使用出来ます")
                LIST_MSG("")

                LIST_MSG("スイッチをONにしてください")
                LIST_MSG("")

            Else

                System.Media.SystemSounds.Beep.Play()

                LIST_MSG("ＰＩＣ３２ＵＳＢ装置を使用できません")
                LIST_MSG("")

                ' This Return also skips カメレオン初期設定 and the port setting, which run only after a
                ' successful open.
                Return

            End If

        End If

        カメレオン初期設定()

        カメレオン入出力ポート設定(&HF1)

    End Sub

    ''' <summary>
    ''' Closes the USB device and returns the window to its pre-connect state: fields cleared and
    ''' the ROM and RAM groups disabled. If DLL_USB_CLOSE returns non-zero, オープンＳＷ stays 1, so the
    ''' exit handlers will try the close again.
    ''' </summary>
    Private Sub PIC32切断ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PIC32切断_Menu.Click

        If オープンＳＷ = 0 Then

            LIST_MSG("ＰＩＣ３２ＵＳＢ装置は使用中ではありません")
            LIST_MSG("")

            System.Media.SystemSounds.Beep.Play()

        Else

            If DLL_USB_CLOSE(CUSB_HANDLE) = 0 Then

                オープンＳＷ = 0

                PIC32接続_Menu.Enabled = True
                PIC32切断_Menu.Enabled = False

                クリア()

                GroupBox_ROM情報.Enabled = False

                Button_ROM情報取得.Enabled = True
                Button_カートリッジ交換.Enabled = False

                GroupBox_ROM.Enabled = False

                GroupBox_RAM.Enabled = False

                LIST_MSG("ＰＩＣ３２ＵＳＢ装置使用を終了しました。")
                LIST_MSG("")

                LIST_MSG("スイッチをOFFにしてください")
                LIST_MSG("")

            Else

                System.Media.SystemSounds.Beep.Play()

                LIST_MSG("ＰＩＣ３２ＵＳＢ装置を使用を終了出来ません。")
                LIST_MSG("")

            End If

        End If

    End Sub

    ''' <summary>
    ''' While 書込中SW is 1 the window refuses to close. Otherwise it closes an open USB handle before
    ''' the form goes away.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If 書込中SW = 1 Then

            ' This box only informs. The YesNo box that follows decides whether to force the exit.
            MsgBox("現在書き込み中なので終了できません。" & vbCrLf & "書込み中止ボタンを押して書き込みが終了してから終了させてください")

            If MessageBox.Show("現在書き込み中なので終了できません。" & vbCr & "強制終了しますか?" _
                               , "書込み中止", MessageBoxButtons.YesNo) = DialogResult.Yes Then

                MsgBox("強制終了しますので、吸出し機本体はＵＳＢケーブルから抜いて、起動後再接続して下さい。")

                ' Environment.Exit ends the process at once with exit code 10 and does not reach
                ' the handle close below. This is why the message asks the user to unplug and
                ' reconnect the device.
                Environment.Exit(10)

            End If

            ' Reached only when the user answers No, because Environment.Exit does not return.
            e.Cancel = True

        Else

            If オープンＳＷ = 1 Then

                DLL_USB_CLOSE(CUSB_HANDLE)

                オープンＳＷ = 0

            End If

        End If

    End Sub

    ''' <summary>
    ''' Shown modally. Button_RAM書込_Click reads the EEP低速, EEP中速 and EEP高速 settings at write time,
    ''' so a change to them applies to the next EEPROM write.
    ''' </summary>
    Private Sub 保存設定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 保存設定ToolStripMenuItem.Click

        Dim F As New EEP書込み設定
        F.ShowDialog(Me)

    End Sub

    Private Sub ログクリアToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ログクリアToolStripMenuItem.Click

        ListView1.Items.Clear()

    End Sub

    ''' <summary>
    ''' Returns to the state just after connecting. The header must be read again before the ROM or
    ''' RAM groups unlock, and ポート出力L runs after the guidance is logged.
    ''' </summary>
    Private Sub Button_カートリッジ交換_Click(sender As Object, e As EventArgs) Handles Button_カートリッジ交換.Click

        クリア()

        Button_ROM情報取得.Enabled = True
        Button_カートリッジ交換.Enabled = False

        GroupBox_ROM.Enabled = False

        GroupBox_RAM.Enabled = False

        LIST_MSG("①スイッチをOFFにします。")
        LIST_COLOR(Color.Blue)
        LIST_MSG("②カートリッジを抜き取ります。")
        LIST_COLOR(Color.Blue)
        LIST_MSG("③接点復活剤で端子を綺麗にします。")
        LIST_COLOR(Color.Blue)
        LIST_MSG("④カートリッジを差し込みます。")
        LIST_COLOR(Color.Blue)
        LIST_MSG("⑤スイッチをONにします。")
        LIST_COLOR(Color.Blue)
        LIST_MSG("⑥「ROM情報取得」をクリックします。")
        LIST_COLOR(Color.Blue)
        LIST_MSG("")

        ポート出力L()

    End Sub

    ''' <summary>
    ''' Resets the header fields and CRC labels to dashes. Setting both size lists to index 0 makes
    ''' the dump and RAM handlers return without touching the device until a size is chosen again.
    ''' </summary>
    Public Sub クリア()

        WS_TITLE.Text = "----"
        WS_ROM_SIZE.Text = "----"
        WS_RAM_SIZE.Text = "----"
        WS_TYPE.Text = "----"

        Label_CRC_読込.Text = "--------"
        Label_CRC_書込.Text = "--------"

        ComboBox_ROM_SIZE.SelectedIndex = 0
        ComboBox_RAM_SIZE_TYPE.SelectedIndex = 0

        SAVE.Checked = True
        DUMP_DISP.Checked = False

    End Sub

    ''' <summary>
    ''' Reads the header from the cartridge into ReadData. The data counts as valid only when the
    ''' byte 16 positions from the end equals &amp;HEA. From WS_T_H_M, tmp(0) is the title and
    ''' tmp(3) the type text. From the size functions, element 0 is the display text and element 1
    ''' the list index.
    ''' </summary>
    Private Sub Button_ROM情報取得_Click(sender As Object, e As EventArgs) Handles Button_ROM情報取得.Click

        Dim tmp() As Object
        Dim tmp2() As Object
        Dim tmp3() As Object

        WS初期設定()

        WSMMC2003()

        WS_READ_HEAD()

        If ReadData(ReadData.Length - 16) = &HEA Then

            tmp = WS_T_H_M()

            WS_TITLE.Text = tmp(0)

            WS_TYPE.Text = tmp(3)

            ' The type text "モノクロ" selects the .ws extension, and any other text selects .wsc.
            ' This choice sets the save filter in Button_ROM吸い出し_Click.
            If WS_TYPE.Text = "モノクロ" Then

                RadioButton_拡張子WS.Checked = True

            Else

                RadioButton_拡張子WSC.Checked = True

            End If

            tmp2 = WS_ROMサイズ()

            WS_ROM_SIZE.Text = tmp2(0)

            ComboBox_ROM_SIZE.SelectedIndex = tmp2(1)

            tmp3 = WS_RAMサイズ()

            WS_RAM_SIZE.Text = tmp3(0)

            ComboBox_RAM_SIZE_TYPE.SelectedIndex = tmp3(1)

            ' "不明" in either size text is logged in red. The groups are still enabled below so the
            ' user can pick the size by hand.
            If tmp2(0) = "不明" OrElse tmp3(0) = "不明" Then

                If tmp2(0) = "不明" Then

                    LIST_MSG("ROMサイズが不明です。")
                    LIST_COLOR(Color.Red)
                    LIST_MSG("手動でサイズを設定してください。")
                    LIST_COLOR(Color.Red)
                    LIST_MSG("")

                End If

                If tmp3(0) = "不明" Then

                    LIST_MSG("RAMサイズが不明です。")
                    LIST_COLOR(Color.Red)
                    LIST_MSG("手動でサイズを設定してください。")
                    LIST_COLOR(Color.Red)
                    LIST_MSG("")

                End If

            Else

                LIST_MSG("ROM情報取得OK")
                LIST_MSG("")

            End If

            GroupBox_ROM.Enabled = True

            GroupBox_RAM.Enabled = True

            Button_ROM情報取得.Enabled = False
            Button_カートリッジ交換.Enabled = True

        Else

            ' The header mark is absent, so the groups and buttons keep their current state and
            ' only the retry steps are logged.
            LIST_MSG("ROM情報が取得できません。")
            LIST_COLOR(Color.Red)
            LIST_MSG("")
            LIST_MSG("①スイッチをOFFにします。")
            LIST_COLOR(Color.Red)
            LIST_MSG("②カートリッジを抜き取ります。")
            LIST_COLOR(Color.Red)
            LIST_MSG("③接点復活剤で端子を綺麗にします。")
            LIST_COLOR(Color.Red)
            LIST_MSG("④カートリッジを差し込みます。")
            LIST_COLOR(Color.Red)
            LIST_MSG("⑤スイッチをONにします。")
            LIST_COLOR(Color.Red)
            LIST_MSG("⑥「ROM情報取得」をクリックします。")
            LIST_COLOR(Color.Red)
            LIST_MSG("")

        End If

        ポート出力L()

    End Sub

    ''' <summary>
    ''' Dumps the ROM size chosen in the list, checks its sum, and offers to save ReadData. Controls
    ''' that could start another device operation are disabled for the duration and re-enabled at
    ''' the end.
    ''' </summary>
    Private Sub Button_ROM吸い出し_Click(sender As Object, e As EventArgs) Handles Button_ROM吸い出し.Click

        Dim cnt2 As Integer
        Dim tmp() As Object

        If ComboBox_ROM_SIZE.SelectedIndex = 0 Then

            Return

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 1 Then

            ' For example, index 1 gives &H20000 = 131,072 bytes = 128 Kbyte, and index 10 gives
            ' &H1000000 = 16,777,216 bytes = 16384 Kbyte.
            cnt2 = &H20000

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 2 Then

            cnt2 = &H40000

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 3 Then

            cnt2 = &H80000

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 4 Then

            cnt2 = &H100000

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 5 Then

            cnt2 = &H200000

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 6 Then

            cnt2 = &H300000

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 7 Then

            cnt2 = &H400000

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 8 Then

            cnt2 = &H600000

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 9 Then

            cnt2 = &H800000

        ElseIf ComboBox_ROM_SIZE.SelectedIndex = 10 Then

            cnt2 = &H1000000

        End If

        Button_ROM吸い出し.Enabled = False

        GroupBox_RAM.Enabled = False

        Button_カートリッジ交換.Enabled = False

        保存設定ToolStripMenuItem.Enabled = False

        PIC32切断_Menu.Enabled = False

        プログレスバー設定1(0, cnt2 - 1)

        LIST_MSG("ROM：吸い出し開始")
        LIST_COLOR(Color.Blue)

        LIST_MSG("ROM：吸い出し中")

        ' The work below runs on the UI thread, so DoEvents lets the log lines and disabled
        ' controls paint before the long read blocks.
        Application.DoEvents()

        WS初期設定()

        WSMMC2003()

        ' GPIO runs only when the shared WS_GPIO_L flag is set, between the cartridge set-up and
        ' the read.
        If WS_GPIO_L Then

            GPIO()

        End If

        WS_READ_ROM(cnt2, 0, True)

        プログレスバー設定3()

        ' As the log text labels them, tmp(0) is the calculated sum, tmp(1) the sum from the
        ' header, and tmp(2) whether they match.
        tmp = WS_サム判定()

        If tmp(2) = True Then

            LIST_MSG("ROM：吸い出し状況 [サムOK (CAL:" & tmp(0) & " / HEAD:" & tmp(1) & ")]")

        Else

            LIST_MSG("ROM：吸い出し状況 [サムNG (CAL:" & tmp(0) & " / HEAD:" & tmp(1) & ")]")
            LIST_COLOR(Color.Red)

        End If

        LIST_MSG("ROM：吸い出し完了")
        LIST_COLOR(Color.Blue)
        LIST_MSG("")

        ' The header title becomes the default file name, and "不明" is replaced with an empty name.
        Dim fname As String = WS_TITLE.Text
        If fname = "不明" Then

            fname = ""

        End If

        Dim filter As String

        If RadioButton_拡張子WS.Checked = True Then

            filter = "WSファイル|*.ws"

        Else

            filter = "WSCファイル|*.wsc"

        End If

        ' MsgResult starts at vbYes, so a matching sum saves without a prompt. Only a mismatch
        ' asks first.
        Dim MsgResult As Integer = vbYes

        If tmp(2) = False Then

            MsgResult = MsgBox("サム不一致です。" & vbCrLf & _
                "保存しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "サム不一致")

        End If

        If MsgResult = vbYes Then

            ファイル保存(ReadData, fname, filter)

        End If

        Button_ROM吸い出し.Enabled = True

        GroupBox_RAM.Enabled = True

        Button_カートリッジ交換.Enabled = True

        保存設定ToolStripMenuItem.Enabled = True

        PIC32切断_Menu.Enabled = True

        ポート出力L()

    End Sub

    ''' <summary>
    ''' Reads the save memory twice and compares the CRC32 of both passes to detect unstable reads.
    ''' The data from the second pass stays in ReadData for the dump display, the CRC label and the
    ''' save.
    ''' </summary>
    Private Sub Button_RAM読込_Click(sender As Object, e As EventArgs) Handles Button_RAM読込.Click

        Dim ss(64) As Byte
        Dim CRC_NUM1 As String
        Dim CRC_NUM2 As String
        Dim SRAM_TYPE As Integer
        Dim cnt2 As Integer

        ' Both of these indices return before any control is disabled, so nothing needs restoring.
        If ComboBox_RAM_SIZE_TYPE.SelectedIndex = 0 OrElse ComboBox_RAM_SIZE_TYPE.SelectedIndex = 1 Then

            Return

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 2 Then

            ' cnt2 is the byte count shown in the list item, for example &H2000 = 8192 bytes = 8
            ' Kbyte.
            cnt2 = &H2000 '0x2000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 3 Then

            cnt2 = &H8000 '0x8000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 4 Then

            cnt2 = &H20000 '0x20000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 5 Then

            cnt2 = &H40000 '0x40000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 6 Then

            cnt2 = &H80000 '0x80000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 7 Then

            ' EEPROM sizes are small, for example &H80 = 128 bytes for the 1 Kbit part.
            cnt2 = &H80 '0x80
            SRAM_TYPE = 2

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 8 Then

            cnt2 = &H400 '0x400
            SRAM_TYPE = 2

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 9 Then

            cnt2 = &H800 '0x800
            SRAM_TYPE = 2

        End If

        Button_RAM読込.Enabled = False
        Button_RAM書込.Enabled = False

        GroupBox_ROM.Enabled = False

        Button_カートリッジ交換.Enabled = False

        保存設定ToolStripMenuItem.Enabled = False

        PIC32切断_Menu.Enabled = False

        プログレスバー設定1(0, cnt2 * 2 - 1)

        ' The progress range set above spans two passes. For example, a 32 Kbyte SRAM (&H8000)
        ' gives 0 to &HFFFF.
        LIST_MSG("RAM：読込開始")
        LIST_COLOR(Color.Blue)

        LIST_MSG("RAM：読込中(1回目)")

        Application.DoEvents()

        WS初期設定()

        WSMMC2003() '1回目。

        If SRAM_TYPE = 1 Then 'SRAM

            SRAM_READ(cnt2, True)

            ' The CRC covers the whole of ReadData after each pass. The two strings are compared
            ' as text below.
            CRC_NUM1 = CRC計算(ReadData, 0, ReadData.Length - 1)

            LIST_MSG("RAM：読込中(2回目)")

            My.Application.DoEvents()

            SRAM_READ(cnt2, True) '2回目

            CRC_NUM2 = CRC計算(ReadData, 0, ReadData.Length - 1)

        Else 'EEPROM

            ' EEPROM sequence: unprotect for cnt2 bytes, then send the first 8 bytes of ss as a
            ' command before reading. The write path repeats this same sequence before writing and
            ' again before verifying.
            EEP_unprotect(cnt2)

            ss(0) = &HDA
            ss(1) = &H0
            ss(2) = &H0
            ss(3) = &H0
            ss(4) = &H0
            ss(5) = &H0
            ss(6) = &H80
            ss(7) = &H14
            カメレオンコマンド書込(ss, 8)

            WS_EEP_READ(cnt2)

            CRC_NUM1 = CRC計算(ReadData, 0, ReadData.Length - 1)

            LIST_MSG("RAM：読込中(2回目)")

            My.Application.DoEvents()

            WS_EEP_READ(cnt2)

            CRC_NUM2 = CRC計算(ReadData, 0, ReadData.Length - 1)

        End If

        プログレスバー設定3()

        ' Shows cnt2 bytes from offset 0 of the second pass's data.
        If DUMP_DISP.Checked = True Then

            ダンプ表示2(0, cnt2)

        End If

        ' The label shows the second pass's CRC, which belongs to the data in ReadData that is
        ' saved below.
        Label_CRC_読込.Text = CRC_NUM2

        Dim CRC不一致 As Boolean

        If CRC_NUM1 = CRC_NUM2 Then

            LIST_MSG("RAM：読込状況 [読込OK 1回目と2回目のCRC32一致]")
            CRC不一致 = False

        Else

            LIST_MSG("RAM：読込状況 [読込NG 1回目と2回目のCRC32不一致]")
            LIST_COLOR(Color.Red)
            CRC不一致 = True

        End If

        LIST_MSG("RAM：読込完了")
        LIST_COLOR(Color.Blue)
        LIST_MSG("")

        ' The save dialog appears only when SAVE is checked. A CRC mismatch asks before saving.
        If SAVE.Checked = True Then

            Dim MsgResult As Integer = vbYes

            If CRC不一致 = True Then

                MsgResult = MsgBox("CRC32不一致です。" & vbCrLf & _
                                   "保存しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "CRC32不一致")

            End If

            If MsgResult = vbYes Then

                Dim fname As String = WS_TITLE.Text
                If fname = "不明" Then

                    fname = ""

                End If

                ファイル保存(ReadData, fname, "savファイル|*.sav")

            End If

        End If

        Button_RAM読込.Enabled = True
        Button_RAM書込.Enabled = True

        GroupBox_ROM.Enabled = True

        Button_カートリッジ交換.Enabled = True

        保存設定ToolStripMenuItem.Enabled = True

        PIC32切断_Menu.Enabled = True

        ポート出力L()

    End Sub

    ''' <summary>
    ''' Loads a save file into WriteData, fits it to the chosen size, writes it, and reads it back.
    ''' A successful write leaves the CRC32 of the read-back data equal to that of WriteData.
    ''' </summary>
    Private Sub Button_RAM書込_Click(sender As Object, e As EventArgs) Handles Button_RAM書込.Click

        Dim ss(64) As Byte
        Dim SRAM_TYPE As Integer
        Dim cnt2 As Integer
        Dim CRC32_2 As String
        Dim EEP_WR_CYCLE As Integer

        If ComboBox_RAM_SIZE_TYPE.SelectedIndex = 0 OrElse ComboBox_RAM_SIZE_TYPE.SelectedIndex = 1 Then

            Return

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 2 Then

            cnt2 = &H2000 '0x2000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 3 Then

            cnt2 = &H8000 '0x8000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 4 Then

            cnt2 = &H20000 '0x20000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 5 Then

            cnt2 = &H40000 '0x40000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 6 Then

            cnt2 = &H80000 '0x80000
            SRAM_TYPE = 1

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 7 Then

            cnt2 = &H80 '0x80
            SRAM_TYPE = 2

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 8 Then

            cnt2 = &H400 '0x400
            SRAM_TYPE = 2

        ElseIf ComboBox_RAM_SIZE_TYPE.SelectedIndex = 9 Then

            cnt2 = &H800 '0x800
            SRAM_TYPE = 2

        End If

        Button_RAM読込.Enabled = False
        Button_RAM書込.Enabled = False

        GroupBox_ROM.Enabled = False

        Button_カートリッジ交換.Enabled = False

        保存設定ToolStripMenuItem.Enabled = False

        PIC32切断_Menu.Enabled = False

        ' If the file dialog is cancelled, the controls disabled above are restored and the method
        ' returns before the progress bar or device is touched.
        If ファイルを開く("savファイル|*.sav") = False Then

            Button_RAM読込.Enabled = True
            Button_RAM書込.Enabled = True

            GroupBox_ROM.Enabled = True

            Button_カートリッジ交換.Enabled = True

            保存設定ToolStripMenuItem.Enabled = True

            PIC32切断_Menu.Enabled = True

            Return

        End If

        ' Fits the file to the chip. With an 8 Kbyte SRAM and a 32 Kbyte file, only the first 8192
        ' bytes are kept. A shorter file is padded with zero bytes. The CRC is taken after the
        ' resize, so it matches what is written.
        ReDim Preserve WriteData(cnt2 - 1) 'サイズ合わせ
        CRC32_2 = CRC計算(WriteData, 0, WriteData.Length - 1)

        Label_CRC_書込.Text = CRC32_2

        プログレスバー設定1(0, cnt2 * 2 - 1)

        LIST_MSG("RAM：書込開始")
        LIST_COLOR(Color.Blue)

        LIST_MSG("RAM：書込中")
        My.Application.DoEvents()

        ' SRAM is written first and then re-initialised before the verify read. EEPROM is
        ' initialised, unprotected and sent its command both before the write and before the
        ' read-back.
        If SRAM_TYPE = 1 Then 'SRAM

            SRAM_WRITE_256BYTE(WriteData, cnt2)
            LIST_MSG("RAM：書込確認中")
            My.Application.DoEvents()

            WS初期設定()

            WSMMC2003() '1回目。

            SRAM_READ(cnt2, False)
        Else 'EEPROM

            WS初期設定()

            WSMMC2003() '1回目。

            EEP_unprotect(cnt2)

            ss(0) = &HDA
            ss(1) = &H0
            ss(2) = &H0
            ss(3) = &H0
            ss(4) = &H0
            ss(5) = &H0
            ss(6) = &H80
            ss(7) = &H14
            カメレオンコマンド書込(ss, 8)

            ' The first true flag wins: low speed gives &H14 = 20, medium &HA = 10 and high &H4 =
            ' 4. If no flag is true, EEP_WR_CYCLE keeps its default of 0.
            If My.Settings.EEP低速 = True Then

                EEP_WR_CYCLE = &H14

            ElseIf My.Settings.EEP中速 = True Then

                EEP_WR_CYCLE = &HA

            ElseIf My.Settings.EEP高速 = True Then

                EEP_WR_CYCLE = &H4

            End If

            EEP_WRITE(WriteData, cnt2, EEP_WR_CYCLE)
            LIST_MSG("RAM：書込確認中")
            My.Application.DoEvents()

            WS初期設定()

            WSMMC2003() '1回目。

            EEP_unprotect(cnt2)

            ss(0) = &HDA
            ss(1) = &H0
            ss(2) = &H0
            ss(3) = &H0
            ss(4) = &H0
            ss(5) = &H0
            ss(6) = &H80
            ss(7) = &H14
            カメレオンコマンド書込(ss, 8)

            WS_EEP_READ(cnt2)
        End If

        プログレスバー設定3()

        ' ReadData now holds the read-back data, so a matching CRC means the chip holds the same
        ' bytes as the resized WriteData.
        Dim CRC32_1 As String = CRC計算(ReadData, 0, ReadData.Length - 1)

        If CRC32_1 = CRC32_2 Then

            LIST_MSG("RAM：書込状況 [書込OK CRC32一致]")

        Else

            LIST_MSG("RAM：書込状況 [書込NG CRC32不一致]")
            LIST_COLOR(Color.Red)

        End If

        LIST_MSG("RAM：書込完了")
        LIST_COLOR(Color.Blue)
        LIST_MSG("")

        Button_RAM読込.Enabled = True
        Button_RAM書込.Enabled = True

        GroupBox_ROM.Enabled = True

        Button_カートリッジ交換.Enabled = True

        保存設定ToolStripMenuItem.Enabled = True

        PIC32切断_Menu.Enabled = True

        ポート出力L()

    End Sub

    ''' <summary>
    ''' Loads a ROM image from a file into ReadData instead of the device, then parses the header as
    ''' Button_ROM情報取得_Click does. Here the title, not the sizes, decides whether the groups unlock.
    ''' </summary>
    Private Sub ROM情報ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ROM情報ToolStripMenuItem.Click

        Dim filName As String                          '読み込んだファイル名を代入する変数
        Dim cpy_byte() As Byte                          '読み込んだファイルの内容をコピーする配列

        '-----OpenFileDialogクラスのインスタンスを作成
        Dim ofd As New System.Windows.Forms.OpenFileDialog()

        ofd.FileName = ""                             'はじめのファイル名を指定する
        ofd.InitialDirectory = ""                     'はじめに表示されるフォルダを指定する
        ofd.Filter = ""                               '[ファイルの種類]に表示される選択肢を指定する
        ofd.FilterIndex = 1                             '[ファイルの種類]ではじめに選択されるものを指定する
        ofd.Title = ""                                '[ダイアログボックス] のタイトルを指定する]
        ofd.RestoreDirectory = True                     'ダイアログボックスを閉じる前に前のディレクトリに戻す
        ofd.CheckFileExists = True                      'ファイルが存在しないなら警告メッセージを表示する
        ofd.CheckPathExists = True                      'フォルダが存在しないなら警告メッセージを表示する

        If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            filName = ofd.FileName                        'ダイアログボックスで取得したファイル名/パスを代入

            Dim stream As New System.IO.FileStream(filName, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            ' The file length sets the array size, so a 1 MB file gives indices 0 to 1,048,575 and
            ' an empty file gives an empty array. CInt throws OverflowException for a file larger
            ' than Integer.MaxValue + 1 bytes.
            ReDim cpy_byte(CInt(stream.Length - 1))           '配列の大きさを変更

            Dim bReader As New System.IO.BinaryReader(stream) 'データの読み込み

            bReader.Read(cpy_byte, 0, cpy_byte.Length)        'データを配列にコピーする

            bReader.Close()                                 'カレントのbReaderを閉じる
            stream.Close()                                  'カレントのストリームを閉じる

            ' Replaces the shared buffer, so WS_T_H_M, the size functions and WS_サム判定 below work
            ' on the file contents.
            ReadData = cpy_byte
        Else
            Return

        End If

        Dim tmp() As Object
        Dim tmp2() As Object
        Dim tmp3() As Object

        ' AndAlso short-circuits, so a file shorter than 16 bytes goes to the else branch without
        ' indexing a negative position.
        If ReadData.Length >= 16 AndAlso ReadData(ReadData.Length - 16) = &HEA Then

            tmp = WS_T_H_M()

            WS_TITLE.Text = tmp(0)

            WS_TYPE.Text = tmp(3)

            If WS_TYPE.Text = "モノクロ" Then

                RadioButton_拡張子WS.Checked = True

            Else

                RadioButton_拡張子WSC.Checked = True

            End If

            tmp2 = WS_ROMサイズ()

            WS_ROM_SIZE.Text = tmp2(0)

            ComboBox_ROM_SIZE.SelectedIndex = tmp2(1)

            tmp3 = WS_RAMサイズ()

            WS_RAM_SIZE.Text = tmp3(0)

            ComboBox_RAM_SIZE_TYPE.SelectedIndex = tmp3(1)

            ' An unknown title leaves the groups disabled and only logs guidance. The size lists
            ' are still set from the header.
            If tmp(0) = "不明" Then

                LIST_MSG("①「カートリッジ交換」ボタンを押してカートリッジを抜いてください。")
                LIST_MSG("②接点復活剤で端子を綺麗にしてください。")
                LIST_MSG("③再度、「ROM情報取得」ボタンを押してください。")
                LIST_MSG("※何度も不明になる場合は手動でサイズ等を設定してください。")
                LIST_MSG("")

            Else

                GroupBox_ROM.Enabled = True

                GroupBox_RAM.Enabled = True

                Button_ROM情報取得.Enabled = False
                Button_カートリッジ交換.Enabled = True

                LIST_MSG("ROM情報取得OK")
                LIST_MSG("")

                Dim tmp4() As Object

                ' The same sum check as the device dump, applied here to the loaded file's bytes.
                tmp4 = WS_サム判定()

                If tmp4(2) = True Then

                    LIST_MSG("ROM：サムOK [CAL:" & tmp4(0) & " / HEAD:" & tmp4(1) & "]")

                Else

                    LIST_MSG("ROM：サムNG [CAL:" & tmp4(0) & " / HEAD:" & tmp4(1) & "]")
                    LIST_COLOR(Color.Red)

                End If

                プログレスバー設定3()

                LIST_MSG("ROM：吸い出し完了")
                LIST_MSG("")

                Dim Msgresult As Integer = vbYes

                If tmp4(2) = False Then

                    Msgresult = MsgBox("サム不一致です。" & vbCrLf & _
                        "保存しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "サム不一致")

                End If

                If Msgresult = vbYes Then

                    LIST_MSG("ROM：保存完了")

                End If

                Button_ROM吸い出し.Enabled = True

                GroupBox_RAM.Enabled = True

            End If

        Else

            ' No &HEA mark was found at the expected position, or the file is shorter than 16
            ' bytes, so nothing in the window is unlocked.
            LIST_MSG("ROM情報が取得できません。")
            LIST_MSG("①カートリッジを抜いて接点復活剤で端子を綺麗にしてください。")
            LIST_MSG("②再度、「ROM情報取得」ボタンを押してください。")
            LIST_MSG("")

        End If

    End Sub

End Class
