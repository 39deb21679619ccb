<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtOutPut = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLerExecutar = New System.Windows.Forms.Button()
        Me.txtArquivoTexto = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnGerarExe = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtOutPut
        '
        Me.txtOutPut.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtOutPut.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutPut.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.txtOutPut.Location = New System.Drawing.Point(62, 45)
        Me.txtOutPut.Multiline = True
        Me.txtOutPut.Name = "txtOutPut"
        Me.txtOutPut.Size = New System.Drawing.Size(402, 91)
        Me.txtOutPut.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Resultado"
        '
        'btnLerExecutar
        '
        Me.btnLerExecutar.Location = New System.Drawing.Point(19, 197)
        Me.btnLerExecutar.Name = "btnLerExecutar"
        Me.btnLerExecutar.Size = New System.Drawing.Size(220, 44)
        Me.btnLerExecutar.TabIndex = 2
        Me.btnLerExecutar.Text = "Ler e Compilar o arquivo Texto"
        Me.btnLerExecutar.UseVisualStyleBackColor = True
        '
        'txtArquivoTexto
        '
        Me.txtArquivoTexto.Location = New System.Drawing.Point(125, 156)
        Me.txtArquivoTexto.Name = "txtArquivoTexto"
        Me.txtArquivoTexto.Size = New System.Drawing.Size(339, 22)
        Me.txtArquivoTexto.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 161)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Arquivo Texto :"
        '
        'btnGerarExe
        '
        Me.btnGerarExe.Location = New System.Drawing.Point(245, 197)
        Me.btnGerarExe.Name = "btnGerarExe"
        Me.btnGerarExe.Size = New System.Drawing.Size(220, 44)
        Me.btnGerarExe.TabIndex = 2
        Me.btnGerarExe.Text = "Ler codigo CSharp e Criar EXE "
        Me.btnGerarExe.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ClientSize = New System.Drawing.Size(476, 262)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtArquivoTexto)
        Me.Controls.Add(Me.btnGerarExe)
        Me.Controls.Add(Me.btnLerExecutar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOutPut)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compilador VB"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLerExecutar As System.Windows.Forms.Button
    Friend WithEvents txtArquivoTexto As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOutPut As System.Windows.Forms.TextBox
    Friend WithEvents btnGerarExe As System.Windows.Forms.Button

End Class
