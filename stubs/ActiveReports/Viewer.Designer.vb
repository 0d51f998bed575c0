'//////////////////////////////////////////////////////////////////////////////
'// ActiveReports（DataDynamics.ActiveReports.Viewer）の代わりです。
'//////////////////////////////////////////////////////////////////////////////
Namespace DataDynamics.ActiveReports.Viewer

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class Viewer
        Inherits System.Windows.Forms.UserControl

        'UserControl がコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Windows フォーム デザイナで必要です。
        Private components As System.ComponentModel.IContainer

        'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.tlsTools = New System.Windows.Forms.ToolStrip
            Me.pnlPage = New System.Windows.Forms.Panel
            Me.picPage = New System.Windows.Forms.PictureBox
            Me.pnlPage.SuspendLayout()
            CType(Me.picPage, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'tlsTools
            '
            Me.tlsTools.Dock = System.Windows.Forms.DockStyle.Top
            Me.tlsTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
            Me.tlsTools.Name = "tlsTools"
            '
            'pnlPage
            '
            Me.pnlPage.AutoScroll = True
            Me.pnlPage.BackColor = System.Drawing.SystemColors.ControlDark
            Me.pnlPage.Controls.Add(Me.picPage)
            Me.pnlPage.Dock = System.Windows.Forms.DockStyle.Fill
            Me.pnlPage.Name = "pnlPage"
            '
            'picPage
            '
            Me.picPage.BackColor = System.Drawing.Color.White
            Me.picPage.Location = New System.Drawing.Point(10, 10)
            Me.picPage.Name = "picPage"
            Me.picPage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            '
            'Viewer
            '
            Me.Controls.Add(Me.pnlPage)
            Me.Controls.Add(Me.tlsTools)
            Me.Name = "Viewer"
            Me.Size = New System.Drawing.Size(800, 600)
            Me.pnlPage.ResumeLayout(False)
            CType(Me.picPage, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Private WithEvents tlsTools As System.Windows.Forms.ToolStrip
        Private WithEvents pnlPage As System.Windows.Forms.Panel
        Private WithEvents picPage As System.Windows.Forms.PictureBox
    End Class

End Namespace
