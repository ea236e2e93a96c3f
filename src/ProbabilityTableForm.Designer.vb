Partial Class ProbabilityTableForm
    Inherits System.Windows.Forms.Form

    'フォーム が dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ProbabilityTextBox As System.Windows.Forms.RichTextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ProbabilityTextBox = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'ProbabilityTextBox
        '
        Me.ProbabilityTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProbabilityTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProbabilityTextBox.Location = New System.Drawing.Point(0, 0)
        Me.ProbabilityTextBox.Name = "RichTextBox1"
        Me.ProbabilityTextBox.ReadOnly = True
        Me.ProbabilityTextBox.Size = New System.Drawing.Size(400, 709)
        Me.ProbabilityTextBox.TabIndex = 0
        Me.ProbabilityTextBox.Text = ""
        '
        'ProbabilityTableForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(400, 709)
        Me.Controls.Add(Me.ProbabilityTextBox)
        Me.Name = "PList"
        Me.Text = "確率表"
        Me.ResumeLayout(False)

    End Sub
End Class
