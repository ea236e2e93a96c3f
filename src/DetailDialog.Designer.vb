Partial Public Class DetailDialog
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

    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGrid

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ResultsGrid = New System.Windows.Forms.DataGrid
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ResultsGrid
        '
        Me.ResultsGrid.CaptionText = "Player / 勝男くん"
        Me.ResultsGrid.DataMember = ""
        Me.ResultsGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.ResultsGrid.Location = New System.Drawing.Point(16, 16)
        Me.ResultsGrid.Name = "DataGrid1"
        Me.ResultsGrid.Size = New System.Drawing.Size(408, 96)
        Me.ResultsGrid.TabIndex = 0
        Me.ResultsGrid.TabStop = False
        '
        'DetailDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(440, 128)
        Me.Controls.Add(Me.ResultsGrid)
        Me.Name = "Detail"
        Me.Text = "成績表"
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
