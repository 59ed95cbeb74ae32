Imports WS吸い出し2_PIC32

Public Class 起動試験
    Inherits 画面試験

    <Fact>
    Public Sub 起動すると両方のリストが埋まりグループは無効()
        Assert.Equal(11, F.ComboBox_ROM_SIZE.Items.Count)
        Assert.Equal(10, F.ComboBox_RAM_SIZE_TYPE.Items.Count)
        Assert.Equal("選択してください", F.ComboBox_ROM_SIZE.Text)
        Assert.Equal("選択してください", F.ComboBox_RAM_SIZE_TYPE.Text)
        Assert.False(F.GroupBox_ROM情報.Enabled Or F.GroupBox_ROM.Enabled Or F.GroupBox_RAM.Enabled)
        Assert.True(F.PIC32接続_Menu.Enabled)
    End Sub

    <Fact>
    Public Sub ログクリアでログが空になる()
        LIST_MSG("一行目")
        LIST_MSG("二行目")
        F.ログクリアToolStripMenuItem.PerformClick()
        Assert.Empty(ログ())
    End Sub

    <Fact>
    Public Sub 接続すると装置が使え切断すると画面が戻る()
        F.PIC32接続_Menu.PerformClick()
        Assert.Equal({"ＰＩＣ３２ＵＳＢ装置使用出来ます", "", "スイッチをONにしてください", ""}, ログ())
        Assert.True(F.GroupBox_ROM情報.Enabled And F.PIC32切断_Menu.Enabled)
        Assert.False(F.PIC32接続_Menu.Enabled)

        差し込む(ROMイメージ(&H20000, &H1, 0, 1, 0, 0))
        F.Button_ROM情報取得.PerformClick()
        F.PIC32切断_Menu.PerformClick()
        Assert.Equal(0, オープンＳＷ)
        Assert.Equal("----", F.WS_TITLE.Text)
        Assert.False(F.GroupBox_ROM情報.Enabled Or F.GroupBox_ROM.Enabled Or F.GroupBox_RAM.Enabled Or F.PIC32切断_Menu.Enabled)
        Assert.Contains("ＰＩＣ３２ＵＳＢ装置使用を終了しました。", ログ())
    End Sub

    <Fact>
    Public Sub 接続中に閉じると装置が閉じられ次の接続ができる()
        F.PIC32接続_Menu.PerformClick()
        F.Close()
        Using G As New Form1
            G.Show()
            G.PIC32接続_Menu.PerformClick()
            Assert.Equal(1, オープンＳＷ)
            G.Close()
        End Using
        Assert.Equal(0, オープンＳＷ)
    End Sub

    ''' <summary>Two starts of the program, through a runtime binary that bears its name.</summary>
    <Fact>
    Public Sub 二重起動は断られ最初の起動は続く()
        Dim runtime As String = 作業ファイル("WS2PIC32")
        File.Copy("/usr/bin/mono-sgen", runtime)
        Process.Start("chmod", "+x " & runtime).WaitForExit()
        Dim exe As String = New Uri(GetType(Form1).Assembly.CodeBase).LocalPath
        ' The test's own window bears the same name as the first start's
        F.Hide()
        Application.DoEvents()
        Using first As Process = Process.Start(runtime, """" & exe & """")
            ' The first start shows its window only once it is past its check
            Assert.True(窓を待つ(first, F.Text, ""), "no first window")
            Using second As Process = Process.Start(runtime, """" & exe & """")
                Assert.True(窓を待つ(second, "ＲＡＭツール", "Return"), "no 多重起動 message, or it did not end the second start")
                Assert.False(first.HasExited)
            End Using
            first.Kill()
            first.WaitForExit()
        End Using
    End Sub

    ''' <summary>Waits up to a minute for a visible window of this name. With a key, sends it the key until the process ends.</summary>
    Private Function 窓を待つ(p As Process, name As String, key As String) As Boolean
        ' xdotool's own --name search misses Japanese names, so each window's name is read here
        Dim script As String = 作業ファイル("window.sh")
        File.WriteAllText(script, "for w in $(xdotool search --onlyvisible --name .); do if xdotool getwindowname $w | grep -qxF ""$1""; then [ -z ""$2"" ] || xdotool key --window $w ""$2""; exit 0; fi; done; exit 1")
        For i As Integer = 1 To 120
            Threading.Thread.Sleep(500)
            Using search As Process = Process.Start("sh", String.Format("""{0}"" ""{1}"" ""{2}""", script, name, key))
                search.WaitForExit()
                If search.ExitCode = 0 AndAlso (key = "" OrElse p.WaitForExit(2000)) Then Return True
            End Using
        Next
        Return False
    End Function

End Class
