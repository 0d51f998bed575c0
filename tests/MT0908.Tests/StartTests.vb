Imports System.IO
Imports MT0908.Frmプリント範囲

''' <summary>
''' Start-up of the program: the condition screen, the common start and its failure cases.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_OpensTheConditionScreen()
        Dim strDef As String = Session.Ini("MT0908_売掛問合せ表.xml")
        ' Deleted so that the start has to write the definition again, which is checked at the
        ' end.
        File.Delete(strDef)
        Dim strText As String = "", strTitle As String = "", strKeys As String = ""
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f)
                                  strText = f.Text
                                  strTitle = String.Join("|", f.CntHP.mcntHP_NAME(0), f.CntHP.mcntHP_NAME(1), f.CntHP.mcntHP_NAME(4), f.CntHP.mcntHP_NAME(6), f.CntHP.mcntHP_NAME(8))
                                  ' Button names of F1, F3 and F12.
                                  strKeys = f.CntFP.mcntFPstrB_NAME(1) & f.CntFP.mcntFPstrB_NAME(3) & f.CntFP.mcntFPstrB_NAME(12)
                                  Session.Press(f, Keys.F5)           ' 表示 is off on this screen: nothing opens
                                  Session.Press(f, Keys.F1)
                              End Sub)
        s.Run()
        Assert.Equal("MT0908売掛問合せ表示", strText)
        Assert.Equal("売 掛 問 合 せ 表 示|売掛テスト商事|1|1|00001", strTitle)
        Assert.Equal("終了中止実行", strKeys)
        Assert.True(File.Exists(strDef))
    End Sub

    <Fact>
    Public Sub Start_RefusesWithoutSettingsOrDatabase()
        Session.Fresh()
        ' Points the common object at the folder where Fresh copied the INI files.
        gobjCommDB.mstrPATH = Application.StartupPath
        Assert.True(gobjCommDB.pfc共通開始(Nothing))
        ' An unknown database user makes pfcDBOpen return False.
        gobjCommDB.Xml初期設定.Xmlオラクル = "nobody"
        Assert.False(gobjCommDB.pfcDBOpen())
        ' Without the common settings file the start fails; the next Fresh copies the file back.
        File.Delete(Session.Ini("共通初期設定.xml"))
        Assert.False(gobjCommDB.pfc共通開始(Nothing))
    End Sub

    <Fact>
    Public Sub Start_WithAnUnreadableScreenDefinition_GivesMessage90AndCloses()
        Session.Fresh()
        ' Truncated XML; Answer closes the one message box, after which the program ends by itself
        ' and Run returns.
        File.WriteAllText(Session.Ini("MT0908_売掛問合せ表.xml"), "<XmlData><Xml名称>")
        Dim s As New Session
        Try
            s.Answer()
            s.Run()
        Finally
            File.Delete(Session.Ini("MT0908_売掛問合せ表.xml"))
        End Try
        Assert.Equal({"画面定義ファイルが読めません。"}, s.Messages)
    End Sub

End Class
