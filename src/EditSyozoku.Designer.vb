<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditSyozoku
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dgvSyozoku = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgvSyozoku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(235, 527)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(106, 53)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "正式名称の編集を保存して終了する"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(347, 527)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(106, 53)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dgvSyozoku
        '
        Me.dgvSyozoku.AllowUserToAddRows = False
        Me.dgvSyozoku.AllowUserToDeleteRows = False
        Me.dgvSyozoku.AllowUserToResizeRows = False
        Me.dgvSyozoku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSyozoku.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvSyozoku.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.dgvSyozoku.Location = New System.Drawing.Point(12, 12)
        Me.dgvSyozoku.MultiSelect = False
        Me.dgvSyozoku.Name = "dgvSyozoku"
        Me.dgvSyozoku.RowHeadersVisible = False
        Me.dgvSyozoku.RowTemplate.Height = 21
        Me.dgvSyozoku.Size = New System.Drawing.Size(574, 490)
        Me.dgvSyozoku.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 520)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 60)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "正式な所属名を編集します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "拡張された所属名は50文字まで対応します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ここで編集された正式な所属名は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ひな形シートの【正式所属名】を置換します。"
        '
        'EditSyozoku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 591)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvSyozoku)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "EditSyozoku"
        Me.Text = "所属の正式名称の編集"
        CType(Me.dgvSyozoku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents dgvSyozoku As DataGridView
    Friend WithEvents Label1 As Label
End Class
