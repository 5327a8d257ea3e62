<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EEPROM
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_valor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_leer_dato = New System.Windows.Forms.Button()
        Me.txt_addr_dato = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btn_guardar_dato_eemprom = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_eeprom = New System.Windows.Forms.TextBox()
        Me.btn_cargar_eeprom = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_valor)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btn_leer_dato)
        Me.GroupBox1.Controls.Add(Me.txt_addr_dato)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.btn_guardar_dato_eemprom)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(197, 174)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "EEPROM"
        '
        'txt_valor
        '
        Me.txt_valor.Location = New System.Drawing.Point(16, 37)
        Me.txt_valor.Name = "txt_valor"
        Me.txt_valor.Size = New System.Drawing.Size(171, 20)
        Me.txt_valor.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(62, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Dato a grabar"
        '
        'btn_leer_dato
        '
        Me.btn_leer_dato.Location = New System.Drawing.Point(102, 135)
        Me.btn_leer_dato.Name = "btn_leer_dato"
        Me.btn_leer_dato.Size = New System.Drawing.Size(85, 32)
        Me.btn_leer_dato.TabIndex = 8
        Me.btn_leer_dato.Text = "Leer dato"
        Me.btn_leer_dato.UseVisualStyleBackColor = True
        '
        'txt_addr_dato
        '
        Me.txt_addr_dato.Location = New System.Drawing.Point(16, 98)
        Me.txt_addr_dato.Name = "txt_addr_dato"
        Me.txt_addr_dato.Size = New System.Drawing.Size(171, 20)
        Me.txt_addr_dato.TabIndex = 6
        Me.txt_addr_dato.Text = "1A=0x1A a leer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Direccion EEPROM a Leer"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(16, 135)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 32)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btn_guardar_dato_eemprom
        '
        Me.btn_guardar_dato_eemprom.Location = New System.Drawing.Point(63, 65)
        Me.btn_guardar_dato_eemprom.Name = "btn_guardar_dato_eemprom"
        Me.btn_guardar_dato_eemprom.Size = New System.Drawing.Size(75, 22)
        Me.btn_guardar_dato_eemprom.TabIndex = 3
        Me.btn_guardar_dato_eemprom.Text = "Guardar "
        Me.btn_guardar_dato_eemprom.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(51, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "EEprom Readback"
        '
        'txt_eeprom
        '
        Me.txt_eeprom.Enabled = False
        Me.txt_eeprom.Location = New System.Drawing.Point(6, 35)
        Me.txt_eeprom.Name = "txt_eeprom"
        Me.txt_eeprom.Size = New System.Drawing.Size(171, 20)
        Me.txt_eeprom.TabIndex = 2
        '
        'btn_cargar_eeprom
        '
        Me.btn_cargar_eeprom.Location = New System.Drawing.Point(98, 135)
        Me.btn_cargar_eeprom.Name = "btn_cargar_eeprom"
        Me.btn_cargar_eeprom.Size = New System.Drawing.Size(79, 31)
        Me.btn_cargar_eeprom.TabIndex = 8
        Me.btn_cargar_eeprom.Text = "Cargar datos "
        Me.btn_cargar_eeprom.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt_eeprom)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.btn_cargar_eeprom)
        Me.GroupBox2.Location = New System.Drawing.Point(211, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(193, 174)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "EEPROM"
        '
        'EEPROM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 209)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "EEPROM"
        Me.Text = "EEPROM"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_valor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_leer_dato As System.Windows.Forms.Button
    Friend WithEvents txt_addr_dato As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btn_guardar_dato_eemprom As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_eeprom As System.Windows.Forms.TextBox
    Friend WithEvents btn_cargar_eeprom As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
End Class
