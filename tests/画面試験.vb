Imports WS吸い出し2_PIC32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens Form1 as the program does, puts a cartridge (a ROM image and a save file) in the board
''' stand-in's slot, and answers the dialogs that the jobs open, one after another.
''' </summary>
Public MustInherit Class 画面試験
    Implements IDisposable

    Protected ReadOnly F As New Form1
    Protected ReadOnly 作業 As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
    Protected ReadOnly 見たダイアログ As New List(Of String)
    Protected 書込中に閉じる As Boolean
    Private ReadOnly 答え As New Queue(Of Action(Of Form))
    Private ReadOnly 乱数 As New Random(7)
    Private WithEvents 時計 As New Timer With {.Interval = 50}

    Protected Sub New()
        Directory.CreateDirectory(作業)
        Environment.SetEnvironmentVariable("WS_CART_ROM", Nothing)
        Environment.SetEnvironmentVariable("WS_CART_SAVE", Nothing)
        F.Show()
        時計.Start()
    End Sub

    Private Sub 時計_Tick(sender As Object, e As EventArgs) Handles 時計.Tick
        If 書込中に閉じる AndAlso 書込中SW = 1 Then
            書込中に閉じる = False
            F.BeginInvoke(New MethodInvoker(AddressOf F.Close))
        End If
        ' A dialog that the test has no answer for, or the wrong one, is closed, so that the job goes on
        ' and the test fails.
        For Each d As Form In Application.OpenForms
            If TypeOf d Is Form1 OrElse Not d.Visible Then Continue For
            見たダイアログ.Add(d.Text)
            Try
                答え.Dequeue()(d)
            Catch ex As Exception
                d.Close()
            End Try
            Exit For
        Next
    End Sub

    ''' <summary>The next dialog gets this file name (Nothing cancels it).</summary>
    Protected Sub ファイルで答える(name As String)
        答え.Enqueue(Sub(d) ファイル名を入れる(d, name))
    End Sub

    Protected Shared Sub ファイル名を入れる(d As Form, name As String)
        If name Is Nothing Then d.CancelButton.PerformClick() : Return
        d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = name
        d.AcceptButton.PerformClick()
    End Sub

    Protected Sub ボタンで答える(text As String)
        答え.Enqueue(Sub(d) d.Controls.OfType(Of Button).First(Function(b) b.Text = text).PerformClick())
    End Sub

    Protected Sub 答える(action As Action(Of Form))
        答え.Enqueue(action)
    End Sub

    Protected Function ログ() As List(Of String)
        Return F.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
    End Function

    Protected Function 乱数列(size As Integer) As Byte()
        Dim d(size - 1) As Byte
        乱数.NextBytes(d)
        Return d
    End Function

    ''' <summary>A ROM image with its header in the last 16 bytes and the sum that the header holds.</summary>
    Protected Function ROMイメージ(size As Integer, 発売元 As Byte, カラー As Byte, 番号 As Byte, ROMコード As Byte, RAMコード As Byte, Optional 正しいサム As Boolean = True) As Byte()
        Dim d() As Byte = 乱数列(size)
        Dim h As Integer = size - 16
        d(h) = &HEA : d(h + 6) = 発売元 : d(h + 7) = カラー : d(h + 8) = 番号 : d(h + 10) = ROMコード : d(h + 11) = RAMコード
        Dim sum As Integer = (d.Take(size - 2).Sum(Function(b) CInt(b)) + If(正しいサム, 0, 1)) And &HFFFF
        d(size - 2) = CByte(sum And &HFF) : d(size - 1) = CByte(sum >> 8)
        Return d
    End Function

    ''' <summary>Puts the cartridge in the slot; returns the save file's path.</summary>
    Protected Function 差し込む(rom() As Byte, Optional save() As Byte = Nothing) As String
        Dim romPath As String = Path.Combine(作業, "cart.rom"), savePath As String = Path.Combine(作業, "cart.save")
        File.WriteAllBytes(romPath, rom)
        Environment.SetEnvironmentVariable("WS_CART_ROM", romPath)
        If save IsNot Nothing Then File.WriteAllBytes(savePath, save) : Environment.SetEnvironmentVariable("WS_CART_SAVE", savePath)
        Return savePath
    End Function

    Protected Function 作業ファイル(name As String) As String
        Return Path.Combine(作業, name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        時計.Stop()
        書込中SW = 0
        F.Close()
        F.Dispose()
        Directory.Delete(作業, True)
    End Sub

End Class
