Partial Class frm_HiScore
#Region "Windows フォーム デザイナで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_LV As System.Windows.Forms.Label
    Friend WithEvents lbl_name01 As System.Windows.Forms.Label
    Friend WithEvents lbl_score01 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_score02 As System.Windows.Forms.Label
    Friend WithEvents lbl_name02 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_score03 As System.Windows.Forms.Label
    Friend WithEvents lbl_name03 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_score04 As System.Windows.Forms.Label
    Friend WithEvents lbl_name04 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbl_score05 As System.Windows.Forms.Label
    Friend WithEvents lbl_name05 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。   
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_HiScore))
        Me.lbl_LV = New System.Windows.Forms.Label()
        Me.lbl_name01 = New System.Windows.Forms.Label()
        Me.lbl_score01 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_score02 = New System.Windows.Forms.Label()
        Me.lbl_name02 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_score03 = New System.Windows.Forms.Label()
        Me.lbl_name03 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_score04 = New System.Windows.Forms.Label()
        Me.lbl_name04 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbl_score05 = New System.Windows.Forms.Label()
        Me.lbl_name05 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_LV
        '
        Me.lbl_LV.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_LV.Location = New System.Drawing.Point(8, 8)
        Me.lbl_LV.Name = "lbl_LV"
        Me.lbl_LV.Size = New System.Drawing.Size(224, 16)
        Me.lbl_LV.TabIndex = 0
        Me.lbl_LV.Text = "初級"
        '
        'lbl_name01
        '
        Me.lbl_name01.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_name01.Location = New System.Drawing.Point(80, 32)
        Me.lbl_name01.Name = "lbl_name01"
        Me.lbl_name01.Size = New System.Drawing.Size(232, 24)
        Me.lbl_name01.TabIndex = 1
        Me.lbl_name01.Text = "Label1"
        '
        'lbl_score01
        '
        Me.lbl_score01.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_score01.Location = New System.Drawing.Point(32, 32)
        Me.lbl_score01.Name = "lbl_score01"
        Me.lbl_score01.Size = New System.Drawing.Size(40, 24)
        Me.lbl_score01.TabIndex = 2
        Me.lbl_score01.Text = "999.9"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "1:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "2:"
        '
        'lbl_score02
        '
        Me.lbl_score02.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_score02.Location = New System.Drawing.Point(32, 56)
        Me.lbl_score02.Name = "lbl_score02"
        Me.lbl_score02.Size = New System.Drawing.Size(40, 24)
        Me.lbl_score02.TabIndex = 5
        Me.lbl_score02.Text = "999.9"
        '
        'lbl_name02
        '
        Me.lbl_name02.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_name02.Location = New System.Drawing.Point(80, 56)
        Me.lbl_name02.Name = "lbl_name02"
        Me.lbl_name02.Size = New System.Drawing.Size(232, 24)
        Me.lbl_name02.TabIndex = 4
        Me.lbl_name02.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 16)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "3:"
        '
        'lbl_score03
        '
        Me.lbl_score03.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_score03.Location = New System.Drawing.Point(32, 80)
        Me.lbl_score03.Name = "lbl_score03"
        Me.lbl_score03.Size = New System.Drawing.Size(40, 24)
        Me.lbl_score03.TabIndex = 8
        Me.lbl_score03.Text = "999.9"
        '
        'lbl_name03
        '
        Me.lbl_name03.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_name03.Location = New System.Drawing.Point(80, 80)
        Me.lbl_name03.Name = "lbl_name03"
        Me.lbl_name03.Size = New System.Drawing.Size(232, 24)
        Me.lbl_name03.TabIndex = 7
        Me.lbl_name03.Text = "Label9"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 104)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 16)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "4:"
        '
        'lbl_score04
        '
        Me.lbl_score04.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_score04.Location = New System.Drawing.Point(32, 104)
        Me.lbl_score04.Name = "lbl_score04"
        Me.lbl_score04.Size = New System.Drawing.Size(40, 24)
        Me.lbl_score04.TabIndex = 11
        Me.lbl_score04.Text = "999.9"
        '
        'lbl_name04
        '
        Me.lbl_name04.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_name04.Location = New System.Drawing.Point(80, 104)
        Me.lbl_name04.Name = "lbl_name04"
        Me.lbl_name04.Size = New System.Drawing.Size(232, 24)
        Me.lbl_name04.TabIndex = 10
        Me.lbl_name04.Text = "Label12"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(8, 128)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 16)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "5:"
        '
        'lbl_score05
        '
        Me.lbl_score05.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_score05.Location = New System.Drawing.Point(32, 128)
        Me.lbl_score05.Name = "lbl_score05"
        Me.lbl_score05.Size = New System.Drawing.Size(40, 24)
        Me.lbl_score05.TabIndex = 14
        Me.lbl_score05.Text = "999.9"
        '
        'lbl_name05
        '
        Me.lbl_name05.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_name05.Location = New System.Drawing.Point(80, 128)
        Me.lbl_name05.Name = "lbl_name05"
        Me.lbl_name05.Size = New System.Drawing.Size(232, 24)
        Me.lbl_name05.TabIndex = 13
        Me.lbl_name05.Text = "Label15"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(248, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 24)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "閉じる"
        '
        'frm_HiScore
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(322, 159)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lbl_score05)
        Me.Controls.Add(Me.lbl_name05)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lbl_score04)
        Me.Controls.Add(Me.lbl_name04)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lbl_score03)
        Me.Controls.Add(Me.lbl_name03)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_score02)
        Me.Controls.Add(Me.lbl_name02)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbl_score01)
        Me.Controls.Add(Me.lbl_name01)
        Me.Controls.Add(Me.lbl_LV)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_HiScore"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ハイスコア"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
