Partial Public Class AboutForm
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents WebsiteLink As System.Windows.Forms.LinkLabel
    Friend WithEvents RegistrationLabel As System.Windows.Forms.Label
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents EmailLabel As System.Windows.Forms.Label

#End Region

End Class
