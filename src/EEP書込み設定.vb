''' <summary>
''' The 設定 menu's dialog: the EEPROM write speed that 書込 uses (低速 &H14, 中速 &HA, 高速 &H4).
''' </summary>
Public Class EEP書込み設定

    Private Sub EEP書込み設定_Load(sender As Object, e As EventArgs) Handles Me.Load

        RadioButton_低速.Checked = My.Settings.EEP低速
        RadioButton_中速.Checked = My.Settings.EEP中速
        RadioButton_高速.Checked = My.Settings.EEP高速

    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click

        My.Settings.EEP低速 = RadioButton_低速.Checked
        My.Settings.EEP中速 = RadioButton_中速.Checked
        My.Settings.EEP高速 = RadioButton_高速.Checked
        My.Settings.Save()

        Me.Close()

    End Sub

End Class
