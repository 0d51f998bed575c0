Namespace frmMASTER_GET

    ''' <summary>
    ''' マスタ取得画面：Load で接続を受け取るのみ（表示はしない）
    ''' </summary>
    Public Class mfrmMASTER_GET
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Public and never assigned in this class; its value has to come from outside.
        ''' </summary>
        Public mcnnMate As OracleClient.OracleConnection       '//データベース接続

    End Class

End Namespace
