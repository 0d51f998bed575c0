'//FrmMT0908_設定 用（800x600 画面）のパネル。機能は cntFkeyPanel / cntHeadPanel と同じ。
'//FrmMT0908_設定 が Imports で名前空間を直接指すので、ルート名前空間の外に置く。

Namespace Global.cntFkeyPanel86

    Public Class cntFkeyPanel86
        Inherits MT0908.cntFkeyPanel.cntFkeyPanel
    End Class

End Namespace

Namespace Global.cntHaedPanel86

    Public Class cntHeadPanel86
        Inherits MT0908.cntHaedPanel.cntHeadPanel
    End Class

End Namespace
