' 空の代用品（プレースホルダ）: DLL_USB_INIT が装置に書き込むファームウェアイメージ。
' このソースには含まれていないため、空のバイト配列にしてある。
Module fw_bin_DEF

    Public fw_bin_HEX() As Byte = {}

End Module
