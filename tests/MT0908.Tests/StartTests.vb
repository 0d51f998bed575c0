Imports System.IO
Imports MT0908.Frmプリント範囲

Public Class StartTests

    <Fact>
    Public Sub Start_OpensTheConditionScreen()
        Dim strDef As String = Session.Ini("MT0908_売掛問合せ表.xml")
        File.Delete(strDef)
        Dim strText As String = "", strTitle As String = "", strKeys As String = ""
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f)
                                  strText = f.Text
                                  strTitle = f.CntHP.mcntHP_NAME(0)
                                  strKeys = f.CntFP.mcntFPstrB_NAME(1) & f.CntFP.mcntFPstrB_NAME(3) & f.CntFP.mcntFPstrB_NAME(12)
                                  Session.Press(f, Keys.F1)
                              End Sub)
        s.Run()
        Assert.Equal("MT0908売掛問合せ表示", strText)
        Assert.Equal("売 掛 問 合 せ 表 示", strTitle)
        Assert.Equal("終了中止実行", strKeys)
        Assert.True(File.Exists(strDef))
    End Sub

End Class
