'//FrmMT0908_設定 用（800x600 画面）のパネル。機能は cntFkeyPanel / cntHeadPanel と同じ。

Namespace cntFkeyPanel86

    Public Class cntFkeyPanel86
        Inherits cntFkeyPanel.cntFkeyPanel
    End Class

End Namespace

Namespace cntHaedPanel86

    Public Class cntHeadPanel86
        Inherits cntHaedPanel.cntHeadPanel
    End Class

End Namespace
