Partial Class rlcSet
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Coil As System.Windows.Forms.Button
    Friend WithEvents Resistor As System.Windows.Forms.Button
    Friend WithEvents Condenser As System.Windows.Forms.Button
    Friend WithEvents resistance As System.Windows.Forms.TextBox
    Friend WithEvents inductance As System.Windows.Forms.TextBox
    Friend WithEvents capacity As System.Windows.Forms.TextBox
    Friend WithEvents r_unit As System.Windows.Forms.ComboBox
    Friend WithEvents l_unit As System.Windows.Forms.ComboBox
    Friend WithEvents c_unit As System.Windows.Forms.ComboBox
    Friend WithEvents yokosen As System.Windows.Forms.Button

    '注意 :以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.resistance = New System.Windows.Forms.TextBox
        Me.inductance = New System.Windows.Forms.TextBox
        Me.capacity = New System.Windows.Forms.TextBox
        Me.r_unit = New System.Windows.Forms.ComboBox
        Me.l_unit = New System.Windows.Forms.ComboBox
        Me.c_unit = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Resistor = New System.Windows.Forms.Button
        Me.Coil = New System.Windows.Forms.Button
        Me.Condenser = New System.Windows.Forms.Button
        Me.yokosen = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'resistance
        '
        Me.resistance.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.resistance.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.resistance.Location = New System.Drawing.Point(136, 24)
        Me.resistance.MaxLength = 5
        Me.resistance.Name = "resistance"
        Me.resistance.Size = New System.Drawing.Size(112, 26)
        Me.resistance.TabIndex = 0
        Me.resistance.Text = ""
        Me.resistance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'inductance
        '
        Me.inductance.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.inductance.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.inductance.Location = New System.Drawing.Point(136, 61)
        Me.inductance.MaxLength = 5
        Me.inductance.Name = "inductance"
        Me.inductance.Size = New System.Drawing.Size(112, 26)
        Me.inductance.TabIndex = 1
        Me.inductance.Text = ""
        Me.inductance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'capacity
        '
        Me.capacity.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.capacity.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.capacity.Location = New System.Drawing.Point(136, 98)
        Me.capacity.MaxLength = 5
        Me.capacity.Name = "capacity"
        Me.capacity.Size = New System.Drawing.Size(112, 26)
        Me.capacity.TabIndex = 2
        Me.capacity.Text = ""
        Me.capacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'r_unit
        '
        Me.r_unit.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.r_unit.Location = New System.Drawing.Point(248, 24)
        Me.r_unit.Name = "r_unit"
        Me.r_unit.Size = New System.Drawing.Size(56, 27)
        Me.r_unit.TabIndex = 3
        Me.r_unit.Text = "Ω"
        '
        'l_unit
        '
        Me.l_unit.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.l_unit.Location = New System.Drawing.Point(248, 61)
        Me.l_unit.Name = "l_unit"
        Me.l_unit.Size = New System.Drawing.Size(56, 27)
        Me.l_unit.TabIndex = 4
        Me.l_unit.Text = "ｍＨ"
        '
        'c_unit
        '
        Me.c_unit.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.c_unit.Location = New System.Drawing.Point(248, 98)
        Me.c_unit.Name = "c_unit"
        Me.c_unit.Size = New System.Drawing.Size(56, 27)
        Me.c_unit.TabIndex = 5
        Me.c_unit.Text = "μＦ"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(160, 144)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "ＯＫ"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(288, 144)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "キャンセル"
        '
        'Resistor
        '
        Me.Resistor.Location = New System.Drawing.Point(32, 24)
        Me.Resistor.Name = "Resistor"
        Me.Resistor.Size = New System.Drawing.Size(80, 26)
        Me.Resistor.TabIndex = 11
        Me.Resistor.Text = "抵抗"
        '
        'Coil
        '
        Me.Coil.Location = New System.Drawing.Point(32, 61)
        Me.Coil.Name = "Coil"
        Me.Coil.Size = New System.Drawing.Size(80, 26)
        Me.Coil.TabIndex = 12
        Me.Coil.Text = "コイル"
        '
        'Condenser
        '
        Me.Condenser.Location = New System.Drawing.Point(32, 98)
        Me.Condenser.Name = "Condenser"
        Me.Condenser.Size = New System.Drawing.Size(80, 26)
        Me.Condenser.TabIndex = 13
        Me.Condenser.Text = "コンデンサ"
        '
        'yokosen
        '
        Me.yokosen.Location = New System.Drawing.Point(32, 135)
        Me.yokosen.Name = "yokosen"
        Me.yokosen.Size = New System.Drawing.Size(80, 26)
        Me.yokosen.TabIndex = 15
        Me.yokosen.Text = "横リード線"
        '
        'rlcSet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(394, 184)
        Me.Controls.Add(Me.yokosen)
        Me.Controls.Add(Me.Condenser)
        Me.Controls.Add(Me.Coil)
        Me.Controls.Add(Me.Resistor)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.c_unit)
        Me.Controls.Add(Me.l_unit)
        Me.Controls.Add(Me.r_unit)
        Me.Controls.Add(Me.capacity)
        Me.Controls.Add(Me.inductance)
        Me.Controls.Add(Me.resistance)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "rlcSet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ｒ，Ｌ，Ｃの設定"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
