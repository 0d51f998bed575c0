' Defines an ActiveReports report whose layout comes from an embedded .rpx resource. The
' constructor calls InitializeReport, which loads that layout and binds the five sections and the
' page-header controls by position. When data initializes, five fields are filled from module
' globals: program ID, version, print sequence, timestamp and title. The Detail section holds a
' single Picture.
Imports DataDynamics

Public Class RptMT0908_Out

    Inherits ActiveReports.ActiveReport

    ''' <summary>
    ''' Public so code outside the class can reach the detail picture.
    ''' </summary>
    Public Picture As ActiveReports.Picture
    Private WithEvents ReportHeader As ActiveReports.ReportHeader = Nothing
    ''' <summary>
    ''' Public, unlike the other sections, so outside code can reach the page header.
    ''' </summary>
    Public WithEvents PageHeader As ActiveReports.PageHeader = Nothing
    Private WithEvents Detail As ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As ActiveReports.ReportFooter = Nothing
    Private lblDATE As ActiveReports.Label
    Private Label1 As ActiveReports.Label
    Private Label3 As ActiveReports.Label
    Private Label4 As ActiveReports.Label
    Private txtPGMID As ActiveReports.TextBox
    Private txtVer As ActiveReports.TextBox
    Private txtSEQ As ActiveReports.TextBox
    Private Line1 As ActiveReports.Line
    Private lblH18 As ActiveReports.Label
    Private lblH19 As ActiveReports.Label
    Private lblH20 As ActiveReports.Label
    Private lblH21 As ActiveReports.Label
    Private lblH22 As ActiveReports.Label
    Private lblH23 As ActiveReports.Label
    Private lblH24 As ActiveReports.Label
    Private lblH25 As ActiveReports.Label
    Private lblH26 As ActiveReports.Label
    Private lblH27 As ActiveReports.Label
    Private lblH28 As ActiveReports.Label
    Private lblH29 As ActiveReports.Label
    Private lblH30 As ActiveReports.Label
    Private LineHead As ActiveReports.Line
    Private txtHead As ActiveReports.TextBox

    Public Sub New()
        MyBase.New()
        Me.InitializeReport()
    End Sub

    Public Sub InitializeReport()
        ' The layout is read from the resource named MT0908.RptMT0908_Out.rpx in this type's
        ' assembly. The section names looked up next must match the names in that file.
        Me.LoadLayout(Me.GetType, "MT0908.RptMT0908_Out.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections("Detail"), ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections("PageFooter"), ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), ActiveReports.ReportFooter)
        ' Controls are taken by index, not by name, so the page header in the .rpx must keep
        ' exactly this order, 0 to 22. Inserting a control in the designer shifts every later
        ' index, and each CType then binds the wrong control or throws InvalidCastException.
        Me.lblDATE = CType(Me.PageHeader.Controls(0), ActiveReports.Label)
        Me.Label1 = CType(Me.PageHeader.Controls(1), ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(2), ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(3), ActiveReports.Label)
        Me.txtPGMID = CType(Me.PageHeader.Controls(4), ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(5), ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(6), ActiveReports.TextBox)
        Me.Line1 = CType(Me.PageHeader.Controls(7), ActiveReports.Line)
        Me.lblH18 = CType(Me.PageHeader.Controls(8), ActiveReports.Label)
        Me.lblH19 = CType(Me.PageHeader.Controls(9), ActiveReports.Label)
        Me.lblH20 = CType(Me.PageHeader.Controls(10), ActiveReports.Label)
        Me.lblH21 = CType(Me.PageHeader.Controls(11), ActiveReports.Label)
        Me.lblH22 = CType(Me.PageHeader.Controls(12), ActiveReports.Label)
        Me.lblH23 = CType(Me.PageHeader.Controls(13), ActiveReports.Label)
        Me.lblH24 = CType(Me.PageHeader.Controls(14), ActiveReports.Label)
        Me.lblH25 = CType(Me.PageHeader.Controls(15), ActiveReports.Label)
        Me.lblH26 = CType(Me.PageHeader.Controls(16), ActiveReports.Label)
        Me.lblH27 = CType(Me.PageHeader.Controls(17), ActiveReports.Label)
        Me.lblH28 = CType(Me.PageHeader.Controls(18), ActiveReports.Label)
        Me.lblH29 = CType(Me.PageHeader.Controls(19), ActiveReports.Label)
        Me.lblH30 = CType(Me.PageHeader.Controls(20), ActiveReports.Label)
        Me.LineHead = CType(Me.PageHeader.Controls(21), ActiveReports.Line)
        Me.txtHead = CType(Me.PageHeader.Controls(22), ActiveReports.TextBox)
        ' Index 0 assumes the Picture is the first control in the Detail section.
        Me.Picture = CType(Me.Detail.Controls(0), ActiveReports.Picture)
    End Sub

    Private Sub RptMT0908_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        ' The fields are added and filled once during DataInitialize, so every page shows the same
        ' values.
        Me.Fields.Add("PGMID")
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")
        Me.Fields.Item("PGMID").Value = gstrPGMID
        Me.Fields.Item("VER").Value = gstrVER
        ' In "#######0", each # is an optional digit and the final 0 forces at least one digit:
        ' zero prints as "0" and 12 prints as "12", with no separators.
        Me.Fields.Item("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' The Japanese characters are copied literally. The colons are time separators taken from
        ' the current culture, and HH is a 24-hour clock, so 2 p.m. prints as 14. Now is read
        ' once, so every page shows the same time.
        Me.Fields.Item("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        Me.Fields.Item("TITLE").Value = gHeaderTitle

    End Sub

    ''' <summary>
    ''' Raised for each Detail render; no per-record work happens here, so the Picture keeps
    ''' whatever image it already holds.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

    End Sub
End Class
